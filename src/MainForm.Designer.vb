<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.MainContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ExpandToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CollapseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.GoogleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MainToolStrip = New System.Windows.Forms.ToolStrip()
        Me.ProfileToolStripLabel = New System.Windows.Forms.ToolStripLabel()
        Me.ProfileToolStripComboBox = New System.Windows.Forms.ToolStripComboBox()
        Me.ProfileReloadToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ProfileCopyToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ProfileDeleteToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ProfileSaveToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ProfileInstallToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ProfileSearchToolStripLabel = New System.Windows.Forms.ToolStripLabel()
        Me.SearchToolStripTextBox = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.InGameNameToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.iRacingToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.SettingsToolStripDropDownButton = New System.Windows.Forms.ToolStripDropDownButton()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WebToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LogsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenIRacingINIFolderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IRacingConfigToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FeedbackToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DonateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OtherSoftwareToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FolderSizeExplorerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZipwareToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MainDataGridView = New System.Windows.Forms.DataGridView()
        Me.MainContextMenuStrip.SuspendLayout()
        Me.MainToolStrip.SuspendLayout()
        CType(Me.MainDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MainContextMenuStrip
        '
        Me.MainContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExpandToolStripMenuItem, Me.CollapseToolStripMenuItem, Me.ToolStripSeparator3, Me.GoogleToolStripMenuItem})
        Me.MainContextMenuStrip.Name = "MainContextMenuStrip"
        Me.MainContextMenuStrip.Size = New System.Drawing.Size(182, 76)
        '
        'ExpandToolStripMenuItem
        '
        Me.ExpandToolStripMenuItem.Name = "ExpandToolStripMenuItem"
        Me.ExpandToolStripMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.ExpandToolStripMenuItem.Text = "Expand All Settings"
        '
        'CollapseToolStripMenuItem
        '
        Me.CollapseToolStripMenuItem.Name = "CollapseToolStripMenuItem"
        Me.CollapseToolStripMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.CollapseToolStripMenuItem.Text = "Collapse All Settings"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(178, 6)
        '
        'GoogleToolStripMenuItem
        '
        Me.GoogleToolStripMenuItem.Name = "GoogleToolStripMenuItem"
        Me.GoogleToolStripMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.GoogleToolStripMenuItem.Text = "Google it"
        '
        'MainToolStrip
        '
        Me.MainToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.MainToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ProfileToolStripLabel, Me.ProfileToolStripComboBox, Me.ProfileReloadToolStripButton, Me.ProfileCopyToolStripButton, Me.ProfileDeleteToolStripButton, Me.ProfileSaveToolStripButton, Me.ToolStripSeparator2, Me.ProfileInstallToolStripButton, Me.ToolStripSeparator5, Me.ProfileSearchToolStripLabel, Me.SearchToolStripTextBox, Me.ToolStripSeparator4, Me.InGameNameToolStripButton, Me.iRacingToolStripButton, Me.SettingsToolStripDropDownButton})
        Me.MainToolStrip.Location = New System.Drawing.Point(9, 5)
        Me.MainToolStrip.Margin = New System.Windows.Forms.Padding(0, 1, 0, 2)
        Me.MainToolStrip.Name = "MainToolStrip"
        Me.MainToolStrip.Padding = New System.Windows.Forms.Padding(5)
        Me.MainToolStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.MainToolStrip.Size = New System.Drawing.Size(990, 37)
        Me.MainToolStrip.TabIndex = 1
        Me.MainToolStrip.Text = "ToolStrip1"
        '
        'ProfileToolStripLabel
        '
        Me.ProfileToolStripLabel.Name = "ProfileToolStripLabel"
        Me.ProfileToolStripLabel.Size = New System.Drawing.Size(41, 24)
        Me.ProfileToolStripLabel.Text = "Profile"
        '
        'ProfileToolStripComboBox
        '
        Me.ProfileToolStripComboBox.AutoSize = False
        Me.ProfileToolStripComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ProfileToolStripComboBox.DropDownWidth = 250
        Me.ProfileToolStripComboBox.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ProfileToolStripComboBox.Name = "ProfileToolStripComboBox"
        Me.ProfileToolStripComboBox.Padding = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ProfileToolStripComboBox.Size = New System.Drawing.Size(128, 23)
        '
        'ProfileReloadToolStripButton
        '
        Me.ProfileReloadToolStripButton.AutoSize = False
        Me.ProfileReloadToolStripButton.Image = My.Resources.Resources.page_refresh
        Me.ProfileReloadToolStripButton.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ProfileReloadToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ProfileReloadToolStripButton.Name = "ProfileReloadToolStripButton"
        Me.ProfileReloadToolStripButton.Padding = New System.Windows.Forms.Padding(2)
        Me.ProfileReloadToolStripButton.Size = New System.Drawing.Size(63, 24)
        Me.ProfileReloadToolStripButton.Text = "Reload"
        Me.ProfileReloadToolStripButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ProfileReloadToolStripButton.ToolTipText = resources.GetString("ProfileReloadToolStripButton.ToolTipText")
        '
        'ProfileCopyToolStripButton
        '
        Me.ProfileCopyToolStripButton.AutoSize = False
        Me.ProfileCopyToolStripButton.Image = My.Resources.Resources.page_copy
        Me.ProfileCopyToolStripButton.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ProfileCopyToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ProfileCopyToolStripButton.Name = "ProfileCopyToolStripButton"
        Me.ProfileCopyToolStripButton.Padding = New System.Windows.Forms.Padding(2)
        Me.ProfileCopyToolStripButton.Size = New System.Drawing.Size(60, 24)
        Me.ProfileCopyToolStripButton.Text = "Copy"
        Me.ProfileCopyToolStripButton.ToolTipText = "Copy the selected profile." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "This will create a copy of the" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "currently selected profile and" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "allow you to give it a name." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'ProfileDeleteToolStripButton
        '
        Me.ProfileDeleteToolStripButton.AutoSize = False
        Me.ProfileDeleteToolStripButton.Image = My.Resources.Resources.page_delete
        Me.ProfileDeleteToolStripButton.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ProfileDeleteToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ProfileDeleteToolStripButton.Name = "ProfileDeleteToolStripButton"
        Me.ProfileDeleteToolStripButton.Padding = New System.Windows.Forms.Padding(2)
        Me.ProfileDeleteToolStripButton.Size = New System.Drawing.Size(60, 24)
        Me.ProfileDeleteToolStripButton.Text = "Delete"
        Me.ProfileDeleteToolStripButton.ToolTipText = "Delete the currently selected profile." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'ProfileSaveToolStripButton
        '
        Me.ProfileSaveToolStripButton.AutoSize = False
        Me.ProfileSaveToolStripButton.Image = My.Resources.Resources.page_save
        Me.ProfileSaveToolStripButton.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ProfileSaveToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ProfileSaveToolStripButton.Name = "ProfileSaveToolStripButton"
        Me.ProfileSaveToolStripButton.Padding = New System.Windows.Forms.Padding(2)
        Me.ProfileSaveToolStripButton.Size = New System.Drawing.Size(60, 24)
        Me.ProfileSaveToolStripButton.Text = "Save"
        Me.ProfileSaveToolStripButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ProfileSaveToolStripButton.ToolTipText = resources.GetString("ProfileSaveToolStripButton.ToolTipText")
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Margin = New System.Windows.Forms.Padding(2, 1, 2, 2)
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 24)
        '
        'ProfileInstallToolStripButton
        '
        Me.ProfileInstallToolStripButton.AutoSize = False
        Me.ProfileInstallToolStripButton.Image = My.Resources.Resources.page_go
        Me.ProfileInstallToolStripButton.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ProfileInstallToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ProfileInstallToolStripButton.Name = "ProfileInstallToolStripButton"
        Me.ProfileInstallToolStripButton.Padding = New System.Windows.Forms.Padding(2)
        Me.ProfileInstallToolStripButton.Size = New System.Drawing.Size(60, 24)
        Me.ProfileInstallToolStripButton.Text = "Install"
        Me.ProfileInstallToolStripButton.ToolTipText = resources.GetString("ProfileInstallToolStripButton.ToolTipText")
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Margin = New System.Windows.Forms.Padding(2, 1, 2, 2)
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 24)
        '
        'ProfileSearchToolStripLabel
        '
        Me.ProfileSearchToolStripLabel.Name = "ProfileSearchToolStripLabel"
        Me.ProfileSearchToolStripLabel.Padding = New System.Windows.Forms.Padding(2)
        Me.ProfileSearchToolStripLabel.Size = New System.Drawing.Size(46, 24)
        Me.ProfileSearchToolStripLabel.Text = "Search"
        Me.ProfileSearchToolStripLabel.ToolTipText = "Search for specific text" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Search is case insensitive and" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "will only show lines that contain" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "the specified text. Lines will be " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "filtered as you type. Cle" & _
    "ar this" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "textbox to show all lines again."
        '
        'SearchToolStripTextBox
        '
        Me.SearchToolStripTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.SearchToolStripTextBox.Name = "SearchToolStripTextBox"
        Me.SearchToolStripTextBox.Size = New System.Drawing.Size(150, 27)
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Margin = New System.Windows.Forms.Padding(2, 1, 2, 2)
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 24)
        '
        'InGameNameToolStripButton
        '
        Me.InGameNameToolStripButton.AutoSize = False
        Me.InGameNameToolStripButton.Checked = True
        Me.InGameNameToolStripButton.CheckOnClick = True
        Me.InGameNameToolStripButton.CheckState = System.Windows.Forms.CheckState.Checked
        Me.InGameNameToolStripButton.Image = My.Resources.Resources.view_list
        Me.InGameNameToolStripButton.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.InGameNameToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.InGameNameToolStripButton.Margin = New System.Windows.Forms.Padding(0, 1, 2, 2)
        Me.InGameNameToolStripButton.Name = "InGameNameToolStripButton"
        Me.InGameNameToolStripButton.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.InGameNameToolStripButton.Padding = New System.Windows.Forms.Padding(2)
        Me.InGameNameToolStripButton.Size = New System.Drawing.Size(64, 24)
        Me.InGameNameToolStripButton.Text = "Names"
        Me.InGameNameToolStripButton.ToolTipText = "Shows the in-game names column" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Shows the actual in-game names displayed" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "by iRacing w" & _
    "hen you are in the options screen." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Note, many settings are not available in-game" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "and therefore will be blank."
        '
        'iRacingToolStripButton
        '
        Me.iRacingToolStripButton.Image = My.Resources.Resources.iracingbeta
        Me.iRacingToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.iRacingToolStripButton.Name = "iRacingToolStripButton"
        Me.iRacingToolStripButton.Padding = New System.Windows.Forms.Padding(2)
        Me.iRacingToolStripButton.Size = New System.Drawing.Size(70, 24)
        Me.iRacingToolStripButton.Text = "iRacing"
        Me.iRacingToolStripButton.ToolTipText = "Start iRacing website"
        '
        'SettingsToolStripDropDownButton
        '
        Me.SettingsToolStripDropDownButton.AutoSize = False
        Me.SettingsToolStripDropDownButton.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HelpToolStripMenuItem, Me.WebToolStripMenuItem, Me.LogsToolStripMenuItem, Me.OpenIRacingINIFolderToolStripMenuItem, Me.IRacingConfigToolStripMenuItem, Me.FeedbackToolStripMenuItem, Me.DonateToolStripMenuItem, Me.AboutToolStripMenuItem, Me.OtherSoftwareToolStripMenuItem})
        Me.SettingsToolStripDropDownButton.Image = My.Resources.Resources.settings
        Me.SettingsToolStripDropDownButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SettingsToolStripDropDownButton.Margin = New System.Windows.Forms.Padding(2, 1, 2, 2)
        Me.SettingsToolStripDropDownButton.Name = "SettingsToolStripDropDownButton"
        Me.SettingsToolStripDropDownButton.Padding = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.SettingsToolStripDropDownButton.Size = New System.Drawing.Size(80, 24)
        Me.SettingsToolStripDropDownButton.Text = " More"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.Image = My.Resources.Resources.help
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'WebToolStripMenuItem
        '
        Me.WebToolStripMenuItem.Image = My.Resources.Resources.world_go
        Me.WebToolStripMenuItem.Name = "WebToolStripMenuItem"
        Me.WebToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.WebToolStripMenuItem.Text = "Website"
        '
        'LogsToolStripMenuItem
        '
        Me.LogsToolStripMenuItem.Image = My.Resources.Resources.view_list
        Me.LogsToolStripMenuItem.Name = "LogsToolStripMenuItem"
        Me.LogsToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.LogsToolStripMenuItem.Text = "Logs"
        '
        'OpenIRacingINIFolderToolStripMenuItem
        '
        Me.OpenIRacingINIFolderToolStripMenuItem.Image = My.Resources.Resources.fold_open
        Me.OpenIRacingINIFolderToolStripMenuItem.Name = "OpenIRacingINIFolderToolStripMenuItem"
        Me.OpenIRacingINIFolderToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.OpenIRacingINIFolderToolStripMenuItem.Text = "iRacing INI Folder"
        '
        'IRacingConfigToolStripMenuItem
        '
        Me.IRacingConfigToolStripMenuItem.Image = My.Resources.Resources.fold_open
        Me.IRacingConfigToolStripMenuItem.Name = "IRacingConfigToolStripMenuItem"
        Me.IRacingConfigToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.IRacingConfigToolStripMenuItem.Text = "iRacingConfig Folder"
        '
        'FeedbackToolStripMenuItem
        '
        Me.FeedbackToolStripMenuItem.Image = My.Resources.Resources.pencil
        Me.FeedbackToolStripMenuItem.Name = "FeedbackToolStripMenuItem"
        Me.FeedbackToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.FeedbackToolStripMenuItem.Text = "Feedback"
        '
        'DonateToolStripMenuItem
        '
        Me.DonateToolStripMenuItem.Image = My.Resources.Resources.moneybox
        Me.DonateToolStripMenuItem.Name = "DonateToolStripMenuItem"
        Me.DonateToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.DonateToolStripMenuItem.Text = "Donate"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Image = My.Resources.Resources.info
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.AboutToolStripMenuItem.Text = "About"
        '
        'OtherSoftwareToolStripMenuItem
        '
        Me.OtherSoftwareToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FolderSizeExplorerToolStripMenuItem, Me.ZipwareToolStripMenuItem})
        Me.OtherSoftwareToolStripMenuItem.Image = My.Resources.Resources.world
        Me.OtherSoftwareToolStripMenuItem.Name = "OtherSoftwareToolStripMenuItem"
        Me.OtherSoftwareToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.OtherSoftwareToolStripMenuItem.Text = "Other Free Software"
        '
        'FolderSizeExplorerToolStripMenuItem
        '
        Me.FolderSizeExplorerToolStripMenuItem.Image = My.Resources.Resources.world_go
        Me.FolderSizeExplorerToolStripMenuItem.Name = "FolderSizeExplorerToolStripMenuItem"
        Me.FolderSizeExplorerToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.FolderSizeExplorerToolStripMenuItem.Text = "Folder Size Explorer"
        '
        'ZipwareToolStripMenuItem
        '
        Me.ZipwareToolStripMenuItem.Image = My.Resources.Resources.world_go
        Me.ZipwareToolStripMenuItem.Name = "ZipwareToolStripMenuItem"
        Me.ZipwareToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.ZipwareToolStripMenuItem.Text = "Zipware"
        '
        'MainDataGridView
        '
        Me.MainDataGridView.AllowUserToAddRows = False
        Me.MainDataGridView.AllowUserToDeleteRows = False
        Me.MainDataGridView.AllowUserToOrderColumns = True
        Me.MainDataGridView.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        Me.MainDataGridView.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.MainDataGridView.BackgroundColor = System.Drawing.Color.LightGray
        Me.MainDataGridView.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.MainDataGridView.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.MainDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.MainDataGridView.ContextMenuStrip = Me.MainContextMenuStrip
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(120, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.MainDataGridView.DefaultCellStyle = DataGridViewCellStyle2
        Me.MainDataGridView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainDataGridView.GridColor = System.Drawing.Color.DarkGray
        Me.MainDataGridView.Location = New System.Drawing.Point(9, 42)
        Me.MainDataGridView.Margin = New System.Windows.Forms.Padding(0)
        Me.MainDataGridView.MultiSelect = False
        Me.MainDataGridView.Name = "MainDataGridView"
        Me.MainDataGridView.RowHeadersVisible = False
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Consolas", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle3.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.MainDataGridView.RowsDefaultCellStyle = DataGridViewCellStyle3
        Me.MainDataGridView.RowTemplate.Height = 24
        Me.MainDataGridView.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.MainDataGridView.Size = New System.Drawing.Size(990, 679)
        Me.MainDataGridView.TabIndex = 0
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1008, 730)
        Me.Controls.Add(Me.MainDataGridView)
        Me.Controls.Add(Me.MainToolStrip)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "MainForm"
        Me.Padding = New System.Windows.Forms.Padding(9, 5, 9, 9)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "iRacingConfig"
        Me.MainContextMenuStrip.ResumeLayout(False)
        Me.MainToolStrip.ResumeLayout(False)
        Me.MainToolStrip.PerformLayout()
        CType(Me.MainDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MainContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CollapseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExpandToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GoogleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MainToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents ProfileToolStripLabel As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ProfileToolStripComboBox As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ProfileCopyToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ProfileSaveToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ProfileDeleteToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ProfileInstallToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SearchToolStripTextBox As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents ProfileReloadToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ProfileSearchToolStripLabel As System.Windows.Forms.ToolStripLabel
    Friend WithEvents SettingsToolStripDropDownButton As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents WebToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents FeedbackToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents LogsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents OpenIRacingINIFolderToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents IRacingConfigToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MainDataGridView As System.Windows.Forms.DataGridView
    Friend WithEvents OtherSoftwareToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FolderSizeExplorerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ZipwareToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DonateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents iRacingToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents InGameNameToolStripButton As ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
End Class
