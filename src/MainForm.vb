' Edits the game's ini settings as named profiles shown in a grid. Each profile is a folder under
' Glob.PathProfiles holding app, rendererDX11, core and camera ini files, and the default profile
' named by Glob.ProfileiRacingINI mirrors the files in Glob.PathiRacingDocs. Loading goes file by
' file: ReadINIFileValues turns each file into pipe-joined lines, and
' MainDataGridView_AddINIFileValues turns those into collapsible group rows and setting rows.
' Saving and installing go the other way through MainDataGridView_CreateINIFileValues, which
' rebuilds each file's text from the grid. Group rows carry a "-[" or "+[" marker in their first
' cell, which search, collapse and file rebuilding all rely on. Glob.ProfileIsEdited, set by cell
' edits and cleared by loads and saves, drives the unsaved-change prompts, while
' Glob.ProfileSelected keeps the previously shown profile so pending changes can be saved there.
Imports System.IO
Imports System.ComponentModel

Public Class MainForm

    ' One bold font for all group rows, so loading profiles creates no font per row.
    Private ReadOnly groupRowFont As New Font("Consolas", 9.75, FontStyle.Bold)

    ''' <summary>
    ''' Main form Load
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Order matters here: the default profile folder must be filled before profiles are listed
        ' so that it can appear in the combo box. The grid columns must also exist before an item
        ' is selected, because setting SelectedItem raises SelectedIndexChanged, and that handler
        ' loads the profile into four columns.
        Try

            ' Glob.InGameSettingName maps a setting key to the text placed in the InGameName
            ' column; MainDataGridView_AddINIFileValues looks each key up in it while rows are
            ' added.
            Glob.InGameSettingName = Glob.InGameSettingNames()

            Glob.InGameSettingName.Add("EnsureAtLestOneItem", "empty")

            'create the backup folder if it does not exist
            If Not Directory.Exists(Glob.PathApp & "Backups")
                Directory.CreateDirectory(Glob.PathApp & "Backups")
            End If

            'purge old backup files
			PurgeOldFileBackups()

            'create the default profiles = current iRacing profile
            Profile_CreateDefault()

            'create the table to hold the values
            MainDataGridView_Setup()

            ' Only folders holding the app, rendererDX11 and core ini files are listed, so
            ' Profile_CreateDefault above decides whether the default profile can appear at all.
            ProfileToolStripComboBox_AddProfiles()

            ' Selecting the default profile raises SelectedIndexChanged, which performs the first
            ' load of the grid at startup.
            ProfileToolStripComboBox.SelectedItem = Glob.ProfileiRacingINI

            ProfileToolStripComboBox.Width = 200
            
            'window location and size
            If My.Settings.WindowsState = FormWindowState.Minimized
                ' A saved minimized state would reopen the form minimized, so size, location and
                ' state are reset to a visible normal window of 1024 by 768 at 50,50.
                My.Settings.WindowSize = new Size(1024, 768)
			    My.Settings.WindowLocation = new Size(50, 50)
                My.Settings.WindowsState = FormWindowState.Normal
            End If
			' These values come from FormClosing, which stores the normal-window bounds even when
			' the form closed maximized, so the window returns to the user's last normal size.
			Me.Location = My.Settings.WindowLocation
			Me.Size = My.Settings.WindowSize
            Me.WindowState = My.Settings.WindowsState
            ' Changing Checked raises CheckStateChanged, which shows or hides the InGameName
            ' column created by MainDataGridView_Setup.
            InGameNameToolStripButton.Checked = My.Settings.ShowInGameNames
		Catch ex As Exception
			Glob.GE("loading main form", ex, Glob.IsDebug)
	    End Try
    End Sub

    Private Sub MainForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            'ugly fix for paint issue on startup
            Me.Update()
        Catch ex As Exception
            Glob.GE("", ex, True)
        End Try
    End Sub
	
    ''' <summary>
    ''' main form closing event. Checks if settings have been edited and save them if they are.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
	Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

		Try

            ' The flag is set by CellEndEdit when a value changes, and cleared by loading, saving,
            ' deleting, or installing the default profile.
            If Glob.ProfileIsEdited

                Dim dlgresult = MessageBox.Show("There are unsaved changes." _
                & Glob.CR & Glob.CR & "Are you sure you want to close?", _
                My.Application.Info.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If dlgresult = Windows.Forms.DialogResult.No Then
                    ' Cancelling the close also skips the window settings below, so they are
                    ' stored only when the form actually closes.
                    e.Cancel = True
                    Exit Sub
                End If
            End If

            'window location and size settings
            My.Settings.WindowsState = WindowState
			' While the form is maximized or minimized, Location and Size describe that state, so
			' RestoreBounds is used to keep the normal-window bounds that Load restores.
			If Me.WindowState = FormWindowState.Normal Then
				My.Settings.WindowLocation = Me.Location
				My.Settings.WindowSize = Me.Size
			Else
				My.Settings.WindowLocation = Me.RestoreBounds.Location
				My.Settings.WindowSize = Me.RestoreBounds.Size
            End If
            My.Settings.ShowInGameNames = InGameNameToolStripButton.Checked
            ' The empty Catch means a failure while storing settings never blocks closing.
            My.Settings.Save()

		Catch
        End Try
	End Sub

    ''' <summary>
    ''' Creates a 'iRacing' profile with current settings that are in the iRacing directory ini files. This is always done at iRacingConfig startup 
    ''' 
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Profile_CreateDefault()
        ' The default profile lives in a folder named by Glob.ProfileiRacingINI under
        ' Glob.PathProfiles; the trailing separator lets file names be appended directly.
        Dim profilepath As String = Glob.PathProfiles & Glob.ProfileiRacingINI & Glob.Sep
        Try
            If Not Directory.Exists(profilepath) Then
                Directory.CreateDirectory(profilepath)
            End If

            ' Each copy overwrites, so this folder matches the game's current files at every
            ' startup. If a source file is missing, the copy throws, the copies after it are
            ' skipped, and the error goes to Glob.GE.
            File.Copy(Glob.PathiRacingDocs & Glob.FileNameAppINI, profilepath & Glob.FileNameAppINI, True)
            File.Copy(Glob.PathiRacingDocs & Glob.FileNameRendererDX11INI, profilepath & Glob.FileNameRendererDX11INI, True)
            File.Copy(Glob.PathiRacingDocs & Glob.FileNameCoreINI, profilepath & Glob.FileNameCoreINI, True)
            File.Copy(Glob.PathiRacingDocs & Glob.FileNameCameraINI, profilepath & Glob.FileNameCameraINI, True)

        Catch ex As Exception
            Glob.GE("Creating default profile by copy existing ini files", ex, True)
        End Try
    End Sub

    Private Sub ProfileToolStripComboBox_AddProfiles()
        Try
            ' Each subfolder of Glob.PathProfiles is a profile. Its bare folder name becomes the
            ' item, and other methods rebuild the path by appending that name to
            ' Glob.PathProfiles.
            For Each sProfileFolder In Directory.EnumerateDirectories(Glob.PathProfiles)

                ' The camera ini is not required here. If it is absent, ReadINIFileValues returns
                ' Nothing after reporting the error, and that file simply adds no rows when
                ' loading.
                If Not File.Exists(sProfileFolder & Glob.Sep & Glob.FileNameAppINI) Then Continue For
                If Not File.Exists(sProfileFolder & Glob.Sep & Glob.FileNameRendererDX11INI) Then Continue For
                If Not File.Exists(sProfileFolder & Glob.Sep & Glob.FileNameCoreINI) Then Continue For

                ProfileToolStripComboBox.Items.Add(Path.GetFileName(sProfileFolder))

            Next

        Catch ex As Exception
            Glob.GE("getting profiles", ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Reload the currenty loaded profile
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ProfileReloadToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProfileReloadToolStripButton.Click
		Try
            ' Without unsaved edits the reload runs at once. With edits, it runs only on Yes, and
            ' No leaves the grid untouched.
            If Glob.ProfileIsEdited Then
                If MessageBox.Show("Reload the selected profile '" & ProfileToolStripComboBox.Text _
                & "' and discard any unsaved changes?" & Environment.NewLine & Environment.NewLine,
				My.Application.Info.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    Glob.ProfileIsEdited = False
                    MainDataGridView_LoadProfile(Glob.PathProfiles & ProfileToolStripComboBox.Text)
                End If
            Else
                MainDataGridView_LoadProfile(Glob.PathProfiles & ProfileToolStripComboBox.Text)
            End If


        Catch ex As Exception
            Glob.GE("reloading profile", ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' copy the current profile with a new name
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ProfileCopyToolStripButton_Click(sender As Object, e As EventArgs) Handles ProfileCopyToolStripButton.Click

        Try
            ' Resetting the title removes any " - Saved successfully." suffix left by the save
            ' button.
            Me.Text = My.Application.Info.ProductName

            Dim sNewProfile As String = ProfileToolStripComboBox.Text

            Try
                ' The loop runs until the name matches no existing item. Starting from "Race" with
                ' "Race" and "Race - Copy(1)" present, the first pass gives "Race - Copy(1)". The
                ' second pass finds the pattern, computes iCopyNumberStart = 4 + 8 = 12, reads "1"
                ' before the ")" at index 13, and gives "Race - Copy(2)".
                Do While ProfileToolStripComboBox.Items.IndexOf(sNewProfile) <> -1

                    'if pattern -Copy( then try and add 1 to the number default 1 if < 1 or not a number
                    If sNewProfile Like "* - Copy(*)" Then
                        ' " - Copy(" is 8 characters long, so this is the index of the first
                        ' character inside the brackets.
                        Dim iCopyNumberStart As Integer = sNewProfile.IndexOf(" - Copy(") + 8
                        Dim iSepIndex As Integer = sNewProfile.IndexOf(")", iCopyNumberStart)
                        Dim iCopyNumber As Integer

                        ' A non-number inside the brackets, such as "Copy(x)", gets a fresh " -
                        ' Copy(1)" appended rather than replaced.
                        If Int32.TryParse(sNewProfile.Substring(iCopyNumberStart, iSepIndex - iCopyNumberStart), iCopyNumber) Then
                            iCopyNumber += 1
                            sNewProfile = sNewProfile.Substring(0, iCopyNumberStart) & iCopyNumber.ToString & ")"
                        Else
                            sNewProfile &= " - Copy(1)"
                        End If
                    Else
                        'other wise just add the word copy to the current profile name
                        sNewProfile &= " - Copy(1)"
                    End If

                Loop
            Catch
            End Try

            ' The prompt's default is the unused name generated above. InputBox returns an empty
            ' string on Cancel, which the whitespace check below treats as no profile.
            sNewProfile = InputBox("Enter a name for the new profile: " & Glob.CR & "(Note: any unsaved changes will be copied to the new profile)", "iRacingConfig", sNewProfile)

            If String.IsNullOrWhiteSpace(sNewProfile) Then
				MessageBox.Show("No profile was added.", My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
				Exit Sub
            End If
			

            ' The name becomes a folder name under Glob.PathProfiles, so characters that are
            ' invalid in file names are refused.
            If sNewProfile.IndexOfAny(Path.GetInvalidFileNameChars()) <> -1 Then
                MessageBox.Show("The profile name has invalid chracters. The profile could not be added")
                Exit Sub
            End If

            ' IndexOf compares string items exactly, so only a name identical to an existing item
            ' is refused here.
            If ProfileToolStripComboBox.Items.IndexOf(sNewProfile) <> -1 Then
                MessageBox.Show("The profile name already exists. The profile could not be added")
                Exit Sub
            End If

            ' Writes the grid as shown, unsaved edits included, into the new folder. The path has
            ' no trailing separator, and MainDataGridView_SaveProfile adds one.
            MainDataGridView_SaveProfile(Glob.PathProfiles & sNewProfile)
            ' Adding and selecting the item raises SelectedIndexChanged. If edits are pending, the
            ' user is asked whether to save them into the previous profile (Glob.ProfileSelected),
            ' and then the new folder is loaded back from disk.
            ProfileToolStripComboBox.SelectedIndex = ProfileToolStripComboBox.Items.Add(sNewProfile)

        Catch ex As Exception
            Glob.GE("Copying profile", ex, Glob.IsDebug)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the current profile folder
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ProfileDeleteToolStripButton_Click(sender As Object, e As EventArgs) Handles ProfileDeleteToolStripButton.Click
        Try
            ' Case is ignored so that any spelling of the folder that Profile_CreateDefault
            ' recreates at startup is protected.
            If String.Equals(ProfileToolStripComboBox.Text, Glob.ProfileiRacingINI, StringComparison.OrdinalIgnoreCase) Then
                MessageBox.Show("The '" & Glob.ProfileiRacingINI & "' profile cannot be deleted. It is created by iRacingConfig at every startup by reading the current iRacing ini files ",
				"iRacingConfig", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

			If MessageBox.Show("Do you want to delete the profile '" & ProfileToolStripComboBox.Text & "' and discard any unsaved changes?" & Environment.NewLine & Environment.NewLine,
                My.Application.Info.ProductName,
                MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                Dim profilePath As String = Glob.PathProfiles & ProfileToolStripComboBox.SelectedItem.ToString

                If Directory.Exists(profilePath) Then
                    ' DeleteAllContents removes the folder together with every ini and backup file
                    ' in it.
                    My.Computer.FileSystem.DeleteDirectory(profilePath, FileIO.DeleteDirectoryOption.DeleteAllContents)
                    ' Cleared before the selection moves, so SelectedIndexChanged does not offer
                    ' to save edits into the deleted profile.
                    Glob.ProfileIsEdited = False
                    MessageBox.Show(" The profile was successfully deleted", "iRacingConfig", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Glob.Log(DateTime.Now & ": " & ProfileToolStripComboBox.Text & " profile deleted.", False)
                    ' The log line above reads Text before the item is removed. Selecting the
                    ' default profile afterwards raises SelectedIndexChanged, which loads it into
                    ' the grid.
                    ProfileToolStripComboBox.Items.Remove(ProfileToolStripComboBox.SelectedItem)
                    ProfileToolStripComboBox.SelectedItem = Glob.ProfileiRacingINI
                End If
            End If
        Catch ex As Exception
            Glob.GE("", ex, Glob.IsDebug)
        End Try
    End Sub

    ''' <summary>
    ''' Save the currently loaded profile
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ProfileSaveToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProfileSaveToolStripButton.Click
        Try
             'show the busy cursor
            Cursor = Cursors.WaitCursor
            ' SelectedIndexChanged disables this button while the default profile is selected, so
            ' the write goes to a folder under Glob.PathProfiles. MainDataGridView_SaveProfile
            ' renames that folder's previous files to backups first.
            MainDataGridView_SaveProfile(Glob.PathProfiles & ProfileToolStripComboBox.Text & Glob.Sep)
            Glob.ProfileIsEdited = False
            ' Swaps the animated icon set by CellEndEdit back to the static one.
            ProfileSaveToolStripButton.Image = My.Resources.page_save
            'make the screen flash up and down to show the save visually. Lost my saves a few times due to crashes
            Threading.Thread.Sleep(500)
            ' The suffix stays until a copy, an install, a profile change or an edit resets the
            ' title.
            Me.Text = My.Application.Info.ProductName & " - Saved successfully."
            Cursor = Cursors.Default
            Glob.Log(DateTime.Now & ": " & ProfileToolStripComboBox.Text & " profile saved.", False)

        Catch ex As Exception
            Glob.GE("saving profile settings To ini files", ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Install the current profile
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ProfileInstallToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProfileInstallToolStripButton.Click
        Try
            Me.Text = My.Application.Info.ProductName

            'check if the profile should be applied
            If MessageBox.Show("Do you want to apply the profile '" & ProfileToolStripComboBox.Text & "' and all its settings to iRacing now?",
            My.Application.Info.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If
            'create the list of ini files that will go back into iRacing dir later on after backing up all existing ini files that exist
            ' Built before any file is moved, from the grid as shown, unsaved edits included. App,
            ' core and camera keys pad to 40 characters and rendererDX11 to 50.
            Dim appiniFile As List(Of String) = MainDataGridView_CreateINIFileValues(Glob.FileNameAppINI, 40)

            Dim rendererDX11iniFile As List(Of String) = MainDataGridView_CreateINIFileValues(Glob.FileNameRendererDX11INI, 50)

            Dim coreiniFile As List(Of String) = MainDataGridView_CreateINIFileValues(Glob.FileNameCoreINI, 40)

            Dim camerainiFile As List(Of String) = MainDataGridView_CreateINIFileValues(Glob.FileNameCameraINI, 40)

            ' Collects the backup file names, one per line, for the success message.
            Dim backupfiles As String = String.Empty

            'backup any existing file in the iRacing directory
            For Each iniFile As String In Directory.GetFiles(Glob.PathiRacingDocs, "*.ini", SearchOption.TopDirectoryOnly)
                If Not String.Equals(Path.GetFileName(iniFile), Glob.FileNameAppINI, StringComparison.OrdinalIgnoreCase) _
                And Not String.Equals(Path.GetFileName(iniFile), Glob.FileNameRendererDX11INI, StringComparison.OrdinalIgnoreCase) _
                And Not String.Equals(Path.GetFileName(iniFile), Glob.FileNameCoreINI, StringComparison.OrdinalIgnoreCase) _
                And Not String.Equals(Path.GetFileName(iniFile), Glob.FileNameCameraINI, StringComparison.OrdinalIgnoreCase) _
                Then
                    Continue For
                End If

                ' The name starts with the 21-character prefix followed by a yyyy-MM-dd stamp,
                ' which is the layout PurgeOldFileBackups parses to judge a backup's age.
                Dim sourcebackupfile As String = Glob.PathAppBackups & "iRacingConfig-backup-" & Now.ToString("yyyy-MM-dd-hhmm-ss") & "-" & Path.GetFileName(iniFile)
                Dim backupfilename As String = "iRacingConfig-backup-" & Now.ToString("yyyy-MM-dd-hhmm-ss") & "-" & Path.GetFileName(iniFile)
                backupfiles &= backupfilename & Environment.NewLine
                ' An exception from any move or write jumps to the Catch. Files already moved stay
                ' in the backup folder, and the later steps do not run.
                File.Move(iniFile, sourcebackupfile)
            Next

            'write the ini files back out in iRacing directory
            File.WriteAllLines(Glob.PathiRacingDocs & Glob.FileNameAppINI, appiniFile)
            File.WriteAllLines(Glob.PathiRacingDocs & Glob.FileNameRendererDX11INI, rendererDX11iniFile)
            File.WriteAllLines(Glob.PathiRacingDocs & Glob.FileNameCoreINI, coreiniFile)
            File.WriteAllLines(Glob.PathiRacingDocs & Glob.FileNameCameraINI, camerainiFile)

            Dim successmessage As String = "The profile settings were applied successfully!" & Glob.CR & Glob.CR & "The following files were replaced in your iRacing folder: " & Glob.CR & Glob.CR & Glob.PathiRacingDocs & Glob.CR & Glob.FileNameAppINI & Glob.CR & Glob.FileNameCoreINI & Glob.CR & Glob.FileNameCameraINI & Glob.CR & Glob.FileNameRendererDX11INI & Glob.CR & Glob.CR & "The following backup files were created in iRacingConfig's backup folder: " & Glob.CR & Glob.CR & Glob.PathAppBackups & Glob.CR & backupfiles & Glob.CR & Glob.CR

            MessageBox.Show(successmessage, My.Application.Info.ProductName & " - Successful ", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' After logging, the edit flag is cleared only for the default profile. That profile
            ' alone displays the game folder, which now matches the grid; other profiles keep
            ' their unsaved state.
            Glob.Log(DateTime.Now & ": " & ProfileToolStripComboBox.Text & " profile installed.", False)

            'because iRacing may exit iRacing the following line needs to be the last command!
            If ProfileToolStripComboBox.SelectedItem = Glob.ProfileiRacingINI Then Glob.ProfileIsEdited = False

        Catch ex As Exception
            Glob.GE("saving profile settings to ini files", ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' user has selected a different profile so load it if they do not want to save the existing
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ProfileToolStripComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ProfileToolStripComboBox.SelectedIndexChanged
        Try
            ' Glob.ProfileSelected still names the previously shown profile here, because the
            ' Finally below updates it only after this handler runs. Edits made while the default
            ' profile was shown are not offered for saving, and the load below drops them.
            If Glob.ProfileIsEdited And Glob.ProfileSelected <> Glob.ProfileiRacingINI Then

                Dim dr As System.Windows.Forms.DialogResult = MessageBox.Show("Do you want to save the changes you've made to" & _
                " the current profile?", My.Application.Info.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)

                ' Only Yes saves. No and Cancel both go on to load the newly selected profile.
                If dr = Windows.Forms.DialogResult.Yes Then
                    ' Saves into the previous profile's folder, not the newly selected one.
                    MainDataGridView_SaveProfile(Glob.PathProfiles & Glob.ProfileSelected & Glob.Sep)
                    Glob.ProfileIsEdited = False
                    ProfileSaveToolStripButton.Image = My.Resources.page_save
                End If
            End If
            Me.Text = My.Application.Info.ProductName
            ' MainDataGridView_LoadProfile clears Glob.ProfileIsEdited, so any edits not saved
            ' above are discarded here.
            MainDataGridView_LoadProfile(Glob.PathProfiles & ProfileToolStripComboBox.Text)

            ' With save disabled, the default profile's grid can reach disk only through install.
            ProfileSaveToolStripButton.Enabled = ProfileToolStripComboBox.SelectedItem <> Glob.ProfileiRacingINI

            If Directory.Exists(Glob.PathProfiles & ProfileToolStripComboBox.Text) Then
                ProfileToolStripComboBox.ToolTipText = Glob.PathProfiles & ProfileToolStripComboBox.Text
            Else
                ProfileToolStripComboBox.ToolTipText = "Select Profile"
            End If

            MainToolStrip.Focus()

            ' Light yellow marks the default profile in the selector.
            If ProfileToolStripComboBox.SelectedItem = Glob.ProfileiRacingINI Then
                ProfileToolStripComboBox.BackColor = Color.LightYellow
            Else
                ProfileToolStripComboBox.BackColor = Color.White
            End If

        Catch ex As Exception
            Glob.GE("", ex, Glob.IsDebug)
        Finally
            ' Runs even when loading fails, so the next selection change still knows which profile
            ' was last chosen.
            Glob.ProfileSelected = ProfileToolStripComboBox.Text
        End Try
    End Sub

    ''' <summary>
    ''' About iRacingConfig
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub AboutToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        Try


            Dim releaseDateTime As DateTime
            Dim OS As OperatingSystem
            Dim bitVersion As String
            Try
                ' The build date shown is the executable's last write time in the application
                ' folder.
                releaseDateTime = File.GetLastWriteTime(My.Application.Info.DirectoryPath & "\iracingconfig.exe")
                OS = Environment.OSVersion

                ' The ProgramFiles(x86) environment variable exists only on 64-bit Windows, so its
                ' presence marks the system as 64-bit whatever the bitness of this process.
                If String.IsNullOrEmpty(Environment.GetEnvironmentVariable("ProgramFiles(x86)")) Then
                    bitVersion = "32-bit"
                Else
                    bitVersion = "64-bit"
                End If

                ' IntPtr.Size is 4 in a 32-bit process and 8 in a 64-bit process, so multiplying
                ' by 8 gives 32 or 64.
                Dim sMessage As String = "" _
                & "Version: " & vbTab & Application.ProductVersion & " (Built on " & releaseDateTime.ToLongDateString & ")" & Glob.CR _
                & "Mode: " & vbTab & "Process mode " & (IntPtr.Size * 8).ToString & "-bit " & Glob.CR _
                & "System: " & vbTab & OS.VersionString & " (" & bitVersion & ")" & Glob.CR _
                & "Website: " & vbTab & "http://www.software-maker.example/iracingconfig.shtml" & Glob.CR _
                & "Log File:" & vbTab & Glob.PathLog & Glob.CR & Glob.CR & Glob.CR & Glob.CR

                Dim sCaption As String = "About iRacingConfig"
                MessageBox.Show(Me, sMessage, sCaption, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Catch ex As Exception
                Glob.GE("", ex, False)
            End Try
        Finally
            ' Runs on every path, so the cursor always ends as the default.
            Me.Cursor = Cursors.Default
        End Try
    End Sub
	
	Private Sub OpenIRacingINIFolderToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OpenIRacingINIFolderToolStripMenuItem.Click
		Try
			If Directory.Exists(Glob.PathiRacingDocs) Then
                ' Process.Start on a folder path opens it in the shell's file browser; the
                ' existence check avoids an error for a missing folder.
                Process.Start(Glob.PathiRacingDocs)
			End If
		Catch ex As Exception
			Glob.GE("", ex, True)
		End Try
    End Sub
    
    Private Sub IRacingConfigToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles IRacingConfigToolStripMenuItem.Click
        Try
            If Directory.Exists(Glob.PathApp) Then
                Process.Start(Glob.PathApp)
            End If
        Catch ex As Exception
            Glob.GE("", ex, True)
        End Try
    End Sub

    Private Sub LogsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LogsToolStripMenuItem.Click
        Try
            If File.Exists(Glob.PathLog) Then
                ' Opens the log file with whatever program is associated with its extension.
                Process.Start(Glob.PathLog)
            End If
        Catch ex As Exception
            Glob.GE("", ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' process text when user has entered some search information
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub SearchToolStripTextBox_TextChanged(sender As Object, e As EventArgs) Handles SearchToolStripTextBox.TextChanged

        Try
            ' bRowVisable decides the current row. bShowGroupRow carries a match upward until the
            ' next group row above it.
            Dim bRowVisable As Boolean = False
            Dim bShowGroupRow As Boolean = False

            ' The search ignores case: the search text and each cell value are both lowercased
            ' before comparing.
            Dim sSearch As String = SearchToolStripTextBox.Text.ToLower
            ' Clearing the search shows all rows again.
            If String.IsNullOrWhiteSpace(Me.SearchToolStripTextBox.Text) Then
                MainDataGridView_AllRowsVisible(True)
                Return
            End If

            Dim iRowNum As Integer

            ' Rows are walked from the bottom up so that a match in a setting row is seen before
            ' its group row. For example, take rows G1, a, b, blank, G2, c with only b matching:
            ' c, G2 and the blank row are hidden, b is shown and sets the flag, a is hidden, and
            ' G1 is shown and recorded as iRowNum 0.
            For iRowIndex As Integer = MainDataGridView.RowCount - 1 To 0 Step -1

                bRowVisable = False

                ' Every cell is searched, so a match in the value, description or InGameName
                ' column also counts.
                For Each c As DataGridViewCell In MainDataGridView.Rows(iRowIndex).Cells
                    If c.Value Is Nothing Then Continue For

                    If c.Value.ToString.ToLower.Contains(sSearch) Then
                        bRowVisable = True
                        bShowGroupRow = True
                        Exit For
                    End If
                Next

                ' The second-character test below picks out group rows by the "-[" or "+[" marker
                ' written by MainDataGridView_AddINIFileValues.
                Dim s As String = MainDataGridView.Rows(iRowIndex).Cells(0).Value.ToString

                ' show the group rows that the setting belongs to
                If bShowGroupRow AndAlso s.Substring(1, 1) = "[" Then
                    ' The marker is switched to "+[" while the group's matching rows stay visible.
                    ' A group row is also shown when its own text matches.
                    MainDataGridView.Rows(iRowIndex).Cells(0).Value = s.Replace("-[", "+[")
                    bRowVisable = True
                    bShowGroupRow = False
                    ' Because the walk moves upward, the last value kept is the highest group row
                    ' with a match, and the grid scrolls to it below. When nothing matches,
                    ' iRowNum stays 0.
                    iRowNum = iRowIndex
                End If

                MainDataGridView.Rows(iRowIndex).Visible = bRowVisable

            Next

            If MainDataGridView.Rows(iRowNum).Visible Then
                MainDataGridView.FirstDisplayedScrollingRowIndex = iRowNum
            End If

        Catch ex As Exception
            Glob.GE("searching for text", ex, Glob.IsDebug)
        End Try

    End Sub

    Private Sub FeedbackToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles FeedbackToolStripMenuItem.Click
        Try
            ' Process.Start with a web address opens it in the default browser.
            Process.Start("https://docs.google.com/forms/d/e/FEEDBACK_FORM_ID/viewform")

        Catch ex As Exception
            Glob.GE("", ex, Glob.IsDebug)
        End Try
    End Sub
    
    Private Sub HelpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HelpToolStripMenuItem.Click
        Try
            Process.Start("https://www.software-maker.example/iracingconfig.shtml#help")
        Catch ex As Exception
            Glob.GE("", ex, Glob.IsDebug)
        End Try
    End Sub
    
    Private Sub WebToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles WebToolStripMenuItem.Click
        Try
            Process.Start("https://www.software-maker.example/iracingconfig.shtml")
        Catch ex As Exception
            Glob.GE("", ex, Glob.IsDebug)
        End Try
    End Sub
    
    Private Sub FolderSizeExplorerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FolderSizeExplorerToolStripMenuItem.Click
        Try
            Process.Start("https://www.software-maker.example/download-folder-size-explorer.shtml")
        Catch ex As Exception
            Glob.GE("", ex, Glob.IsDebug)
        End Try
    End Sub
    
    Private Sub ZipwareToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ZipwareToolStripMenuItem.Click
        Try
            Process.Start("https://www.software-maker.example/download-zipware.shtml")
        Catch ex As Exception
            Glob.GE("", ex, Glob.IsDebug)
        End Try
    End Sub
    
    Private Sub DonateToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DonateToolStripMenuItem.Click
        Try
            Process.Start("https://www.software-maker.example/iracingconfig.shtml")
        Catch ex As Exception
            Glob.GE("", ex, Glob.IsDebug)
        End Try
    End Sub

    Private Sub iRacingToolStripButton_Click(sender As Object, e As EventArgs) Handles iRacingToolStripButton.Click
        Try
            Process.Start("https://members.iracing.com/membersite/login.jsp")
        Catch ex As Exception
            Glob.GE("", ex, Glob.IsDebug)
        End Try
    End Sub
    
    Private Sub InGameNameToolStripButton_CheckStateChanged(sender As Object, e As EventArgs) Handles InGameNameToolStripButton.CheckStateChanged

        Try
            ' The check keeps this handler harmless if the check state changes before
            ' MainDataGridView_Setup has created the column.
            If MainDataGridView.Columns("InGameName") Is Nothing Then Return
            MainDataGridView.Columns("InGameName").Visible = InGameNameToolStripButton.Checked
        Catch ex As Exception
            Glob.GE("", ex, Glob.IsDebug)
        End Try
    End Sub
#Region "DataGridView iRacing setting grid functions"
    ''' <summary>
    ''' Setups the dataGridView column properties
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub MainDataGridView_Setup()
        Try
            ' Setting ColumnCount creates plain text box columns, which the CType below relies on.
            ' Indexes 0 to 3 are key, value, description and in-game name, and the other methods
            ' address cells by these indexes.
            MainDataGridView.ColumnCount = 4

            With MainDataGridView.Columns(0)
                .DisplayIndex = 0
                .Name = "SettingName"
                .HeaderText = "Name"
                .ReadOnly = True
                .SortMode = DataGridViewColumnSortMode.NotSortable
            End With

            With MainDataGridView.Columns(1)
                .DisplayIndex = 1
                .Name = "SettingValue"
                .HeaderText = "Setting"
                .ReadOnly = False
                .SortMode = DataGridViewColumnSortMode.NotSortable
            End With

            ' Limits only what the user types to 39 characters; values loaded from a file are not
            ' cut.
            CType(MainDataGridView.Columns(1), DataGridViewTextBoxColumn).MaxInputLength = 39

            With MainDataGridView.Columns(2)
                ' On screen the order is Name, Setting, InGameName, Description, while code still
                ' addresses description as index 2 and in-game name as 3.
                .DisplayIndex = 3
                ' Description is editable, and MainDataGridView_CreateINIFileValues writes it
                ' after "; " on each setting line, so edits here change the saved file too.
                .ReadOnly = False
                .Name = "SettingDescription"
                .HeaderText = "Description"
                .SortMode = DataGridViewColumnSortMode.NotSortable
            End With

            With MainDataGridView.Columns(3)
                .DisplayIndex = 2
                .ReadOnly = True
                .Name = "InGameName"
                .HeaderText = "InGameName"
                .SortMode = DataGridViewColumnSortMode.NotSortable
            End With


            Return

        Catch ex As Exception
            Glob.GE("", ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the grid with one profile's four files. profilePath is the profile folder, with or
    ''' without a trailing separator, and it is ignored when the default profile is selected.
    ''' </summary>
    Private Sub MainDataGridView_LoadProfile(profilePath As String)
        Try

            ' Normalizes the path to exactly one trailing separator, because callers pass both
            ' forms.
            profilePath = profilePath.TrimEnd(Glob.Sep) & Glob.Sep
            Glob.ProfileIsEdited = False

            'if the user selected the default profile then load the current iRacing ini files from user documents
            If ProfileToolStripComboBox.SelectedItem = Glob.ProfileiRacingINI Then
                profilePath = Glob.PathiRacingDocs
            End If

            ProfileSaveToolStripButton.Image = My.Resources.page_save

            ' Update repaints the emptied grid before the four files are read.
            MainDataGridView.Rows.Clear()
            MainDataGridView.Update()

            ' Files are read in this order, which is also the order of rows. Each file's rows sit
            ' under group rows tagged with that file's name, which
            ' MainDataGridView_CreateINIFileValues later uses to pick the rows for each file.
            MainDataGridView_AddINIFileValues(profilePath.TrimEnd(Glob.Sep) & Glob.Sep & Glob.FileNameAppINI)
            MainDataGridView_AddINIFileValues(profilePath.TrimEnd(Glob.Sep) & Glob.Sep & Glob.FileNameRendererDX11INI)
            MainDataGridView_AddINIFileValues(profilePath.TrimEnd(Glob.Sep) & Glob.Sep & Glob.FileNameCoreINI)
            MainDataGridView_AddINIFileValues(profilePath.TrimEnd(Glob.Sep) & Glob.Sep & Glob.FileNameCameraINI)

            MainDataGridView.AutoResizeColumns()

            ' A freshly loaded profile starts collapsed: only group rows show, each marked "+[".
            MainDataGridView_AllRowsVisible(False)

            MainDataGridView.ClearSelection()

            With MainDataGridView.Columns("SettingValue")
                .Width = .Width - 80
            End With

            With MainDataGridView.Columns("InGameName")
                .Width = .Width - 10
            End With

            Glob.Log(DateTime.Now & ": " & ProfileToolStripComboBox.Text & " profile loaded.", False)

        Catch ex As Exception
            Glob.GE("loading profile", ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' save the selected Profile to the specified path. The file is backed up first to prevent lost of settings
    ''' </summary>
    ''' <param name="profilePath"></param>
    ''' <remarks></remarks>
    Private Sub MainDataGridView_SaveProfile(profilePath As String)
        Try
            'ensure the profile path ends with a seperator character
            profilePath = profilePath.TrimEnd(Glob.Sep) & Glob.Sep

            ' Built from the grid before the folder is touched. Install uses the same widths, so a
            ' saved profile and an installed one produce the same text.
            Dim appiniFile As List(Of String) = MainDataGridView_CreateINIFileValues(Glob.FileNameAppINI, 40)

            Dim rendererDX11iniFile As List(Of String) = MainDataGridView_CreateINIFileValues(Glob.FileNameRendererDX11INI, 50)

            Dim coreiniFile As List(Of String) = MainDataGridView_CreateINIFileValues(Glob.FileNameCoreINI, 40)

            Dim camerainiFile As List(Of String) = MainDataGridView_CreateINIFileValues(Glob.FileNameCameraINI, 40)


            'save the current settings in the profile folder within the profile save. Backup the ini files within that folder if they exists
            Try
                ' The existing four files are renamed in place with a millisecond stamp, so saves
                ' within the same second still get distinct names. A failed move, such as a
                ' missing file in a new profile folder, ends this block and skips the moves after
                ' it; the writes below then create or overwrite the files.
                If Not Directory.Exists(profilePath) Then Directory.CreateDirectory(profilePath)
                File.Move(profilePath & Glob.FileNameAppINI, profilePath & "iRacingConfig-backup-" & Now.ToString("yyyy-MM-dd-hh-mm-ss-fff") & "-" & Glob.FileNameAppINI)
                File.Move(profilePath & Glob.FileNameRendererDX11INI, profilePath & "iRacingConfig-backup-" & Now.ToString("yyyy-MM-dd-hh-mm-ss-fff") & "-" & Glob.FileNameRendererDX11INI)
                File.Move(profilePath & Glob.FileNameCoreINI, profilePath & "iRacingConfig-backup-" & Now.ToString("yyyy-MM-dd-hh-mm-ss-fff") & "-" & Glob.FileNameCoreINI)
                File.Move(profilePath & Glob.FileNameCameraINI, profilePath & "iRacingConfig-backup-" & Now.ToString("yyyy-MM-dd-hh-mm-ss-fff") & "-" & Glob.FileNameCameraINI)
            Catch

            End Try

            'Now save the settings in iracingconfig profile save location
            File.WriteAllLines(profilePath & Glob.FileNameAppINI, appiniFile)
            File.WriteAllLines(profilePath & Glob.FileNameRendererDX11INI, rendererDX11iniFile)
            File.WriteAllLines(profilePath & Glob.FileNameCoreINI, coreiniFile)
            File.WriteAllLines(profilePath & Glob.FileNameCameraINI, camerainiFile)

        Catch ex As Exception
            Glob.GE("saving profile", ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' process the datagridview to create the ini file
    ''' </summary>
    ''' <param name="iniFileName"></param>
    ''' <param name="padding"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function MainDataGridView_CreateINIFileValues(iniFileName As String, padding As Integer) As List(Of String)
        ' bSetting is true while the rows being walked belong to the requested file. Only group
        ' rows set it, and its value carries over to the setting rows beneath them.
        Dim bSetting As Boolean = False

        Dim iniFile As New List(Of String)

        'note: the grid is filtered by [] for the setting column cells value
        iniFileName = "[" & iniFileName & "]"

        Try
            ' Take a group row "-[Graphics]" tagged with this file: it gives settingName
            ' "[Graphics]", the inner loop exits at once, and that header line is written. A
            ' setting row with key "Fps", value "60" and description "None" gives "Fps=60" padded
            ' to 40 characters, then a tab, "; " and "None".
            For Each row As DataGridViewRow In MainDataGridView.Rows
                Dim settingName As String = String.Empty

                For Each cell As DataGridViewCell In row.Cells

                    Dim cellString = String.Empty
                    If Not cell.Value Is Nothing Then cellString = cell.Value.ToString()

                    'clear the edit colour once saved
                    If cell.Style.BackColor = Glob.CellEditedColour Then cell.Style.BackColor = Glob.CellEditedSavedColour

                    Select Case cell.ColumnIndex
                        Case 0
                            ' The marker is dropped so the header goes back to the file in its
                            ' "[name]" form.
                            If cellString.StartsWith("+[") OrElse cellString.StartsWith("-[") Then
                                'remove the group show/hide characters
                                settingName = cellString.Substring(1)
                            Else
                                'skip the blank lines
                                If String.IsNullOrWhiteSpace(cellString) Then Exit For
                                'this line are either the ini file name or setting name
                                settingName = cellString
                            End If

                        Case 1
                            ' Any second-cell text starting with "[" is read as a file tag and
                            ' switches bSetting on or off.
                            If cellString.StartsWith("[") Then
                                'this is the top level group ini name
                                If String.Equals(cellString, iniFileName, StringComparison.OrdinalIgnoreCase) Then
                                    bSetting = True
                                    Exit For
                                Else
                                    bSetting = False
                                End If
                            End If

                            settingName = (settingName & "=" & cellString).PadRight(padding) & vbTab & "; "

                        Case 2
                            'comment block always the last field and is a comment
                            settingName &= cellString
                    End Select
                Next
                ' Rows of other files are still walked, but only lines seen while bSetting is true
                ' are kept.
                If bSetting Then iniFile.Add(settingName)
            Next

        Catch ex As Exception
            Glob.GE("searching for text", ex, True)
        End Try

        Return iniFile

    End Function

    ''' <summary>
    ''' List the ini file settings and values into the DataGridView
    ''' </summary>
    ''' <param name="filePath"></param>
    ''' <remarks></remarks>
    Private Sub MainDataGridView_AddINIFileValues(filePath As String)
        Try

            ' The part after the last separator is lowercased and stored in each group row's
            ' second cell as that file's tag.
            Dim iniFileName As String = filePath.Substring(filePath.LastIndexOf(Glob.Sep) + 1).ToLower

            Dim iniFileValues As List(Of String) = ReadINIFileValues(filePath)

            ' A read failure has already been reported by ReadINIFileValues, and the file then
            ' contributes no rows.
            If iniFileValues Is Nothing Then Exit Sub

            Dim ss() As String
            Dim rowIndexCount As Integer
            Dim inGameName As String


            For Each setting In iniFileValues

                'setting is a line in the ini that is either a comment or setting
                ss = setting.Split("|")

                'enlarge the cell to fit the text
                MainDataGridView.RowsDefaultCellStyle.Padding = New Padding(8, 0, 0, 0)

                'add a row for the ini name and iRacing setting with its value 
                If ss.Count = 3 Then
                    ' Columns 0 to 2 take key, value and description. Column 3 gets a name only
                    ' when the key is found in Glob.InGameSettingName.
                    rowIndexCount = MainDataGridView.Rows.Add(ss(0), ss(1), ss(2))

                    'add in game name to column 4
                    inGameName = String.Empty

                    If Glob.InGameSettingName.TryGetValue(ss(0), inGameName) Then
                        MainDataGridView.Rows(rowIndexCount).Cells(3).Value = inGameName
                    End If
                    'now determine if the setting is a comment or a group settings
                    'if it is not a key value line, then it is either an iRacing setting that doesn't support .ini files (our comments!)
                    'so we add these lines as a hide/show group line
                ElseIf setting.Trim.StartsWith("[") Then

                    Dim rowGroupName As New DataGridViewRow
                    rowGroupName.DefaultCellStyle.BackColor = Color.CornflowerBlue
                    rowGroupName.DefaultCellStyle.ForeColor = Color.White
                    rowGroupName.DefaultCellStyle.Padding = New Padding(1, 0, 0, 0)
                    rowGroupName.DefaultCellStyle.Font = groupRowFont
                    rowGroupName.ReadOnly = True

                    MainDataGridView.Rows.Add(vbNewLine)
                    rowIndexCount = MainDataGridView.Rows.Add(rowGroupName)

                    ' For example, "[Graphics]" becomes "-[Graphics]": the leading "-" marks the
                    ' group expanded, and "[" stays as the second character that search and
                    ' collapse look for.
                    MainDataGridView.Rows(rowIndexCount).Cells(0).Value = "-[" & setting.Trim.TrimStart("[")
                    ' This tag lets MainDataGridView_CreateINIFileValues send each group and its
                    ' settings back to the right file.
                    MainDataGridView.Rows(rowIndexCount).Cells(1).Value = "[" & iniFileName & "]"

                    rowGroupName.Dispose()

                End If
            Next

        Catch ex As Exception
            Glob.GE("", ex, True)
        End Try

    End Sub

    ''' <summary>
    ''' Expand/collapse the rows when commands are clicked
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub MainDataGridView_CellClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles MainDataGridView.CellClick
        Try

            ' Clicks on the header row (RowIndex -1) are ignored. A click in any column of a group
            ' row toggles the group.
            If e.RowIndex = -1 Then Exit Sub

            Dim value = MainDataGridView.Rows(e.RowIndex).Cells(0).Value.ToString

            'if the clicked row is a group row then cycle through the rows below it
            'up to the next group row and hide or show them
            If value.StartsWith("-[") Then
                MainDataGridView.Rows(e.RowIndex).Cells(0).Value = value.Replace("-[", "+[")
                For i As Integer = e.RowIndex + 1 To MainDataGridView.Rows.Count - 1
                    If MainDataGridView.Rows(i).Cells(0).Value.ToString.StartsWith("+[") OrElse MainDataGridView.Rows(i).Cells(0).Value.ToString.StartsWith("-[") Then
                        Exit For
                    End If
                    MainDataGridView.Rows(i).Visible = False
                Next

            ElseIf value.StartsWith("+[") Then
                MainDataGridView.Rows(e.RowIndex).Cells(0).Value = value.Replace("+[", "-[")
                For i As Integer = e.RowIndex + 1 To MainDataGridView.Rows.Count - 1
                    If MainDataGridView.Rows(i).Cells(0).Value.ToString.StartsWith("+[") OrElse MainDataGridView.Rows(i).Cells(0).Value.ToString.StartsWith("-[") Then
                        Exit For
                    End If
                    MainDataGridView.Rows(i).Visible = True
                Next
            End If

        Catch ex As Exception
            Glob.GE("", ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Collapse all the settings so they are hidden
    ''' </summary>
    ''' <param name="visible">boolean value continas true or false for show or hide settings</param>
    ''' <remarks>						  </remarks>
    Private Sub MainDataGridView_AllRowsVisible(visible As Boolean)
        Try
            ' Group rows always stay visible and only their marker changes, while setting and
            ' blank rows take the requested visibility. This is called with False after loading
            ' and by Collapse, and with True by Expand and when the search is cleared.
            For i As Integer = 0 To MainDataGridView.Rows.Count - 1
                If MainDataGridView.Rows(i).Cells(0).Value.ToString.StartsWith("+[") OrElse MainDataGridView.Rows(i).Cells(0).Value.ToString.StartsWith("-[") Then
                    If visible Then
                        MainDataGridView.Rows(i).Cells(0).Value = MainDataGridView.Rows(i).Cells(0).Value.ToString.Replace("+[", "-[")
                    Else
                        MainDataGridView.Rows(i).Cells(0).Value = MainDataGridView.Rows(i).Cells(0).Value.ToString.Replace("-[", "+[")
                    End If

                    MainDataGridView.Rows(i).Visible = True
                Else
                    MainDataGridView.Rows(i).Visible = visible
                End If
            Next

        Catch ex As Exception
            Glob.GE("", ex, True)
        End Try
    End Sub

    Private Sub MainDataGridView_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles MainDataGridView.CellBeginEdit
        Try
            ' Stores the value before editing so CellEndEdit can tell whether it changed and
            ' whether it was numeric. A cell with no value throws on ToString, and the empty Catch
            ' leaves the empty string set by the last CellEndEdit.
            Glob.BeginEditValue = MainDataGridView.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Check for value changes in the dataGridView
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub MainDataGridView_CellEndEdit(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles MainDataGridView.CellEndEdit
        Try

            Dim sEditedInputChecked As String = MainDataGridView.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString

            Dim sEditInputNotNumberMessage As String = "Warning: The new value you have entered is not a number. The previous value before your edit was a number."

            ' Ending an edit without changing the text leaves colour, flag and icon as they were.
            If Not String.Equals(Glob.BeginEditValue, sEditedInputChecked) Then
                MainDataGridView.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.BackColor = Glob.CellEditedColour
                Glob.ProfileIsEdited = True
                Me.Text = My.Application.Info.ProductName
                ProfileSaveToolStripButton.Image = My.Resources.page_save_anim
            End If

            Dim n As Double

            ' Warns only when a numeric value is replaced by a non-numeric one; the new text is
            ' kept either way.
            If Double.TryParse(Glob.BeginEditValue, n) Then
                If Not Double.TryParse(MainDataGridView.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString, n) Then
                    MessageBox.Show(sEditInputNotNumberMessage, "iRacingConfig", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If

            ' Semicolons are removed because the ini writer puts "; " before the description and
            ' ReadINIFileValues splits each line on ";". A value containing one would give three
            ' parts, and the setting would be dropped on the next load.
            Dim charStrip As Char() = {";"c}
            If sEditedInputChecked.IndexOfAny(charStrip) <> -1 Then MainDataGridView.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = sEditedInputChecked.Replace(New String(charStrip), "")

            ' The log shows the typed text before any semicolons were stripped.
            Glob.Log(DateTime.Now & ": Value changed: """ & MainDataGridView.Rows(e.RowIndex).Cells(0).Value.ToString & """ from """ & Glob.BeginEditValue & """ to """ & sEditedInputChecked & """", False)

            Glob.BeginEditValue = String.Empty

        Catch ex As Exception
            Glob.GE("cell end edit", ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Fills column 3 for rows already in the grid by key lookup, then resizes the columns. Only
    ''' the first cell of each row is examined, and rows whose first cell is empty are skipped.
    ''' </summary>
    Private Sub MainDataGridView_AddInGameNames()
        Try

            Dim inGameName As String = String.Empty

            For Each row As DataGridViewRow In MainDataGridView.Rows

                For Each cell As DataGridViewCell In row.Cells
                    If cell.Value Is Nothing Then Exit For
                    If cell.ColumnIndex = 0 Then
                        If Glob.InGameSettingName.TryGetValue(cell.Value.ToString, inGameName) Then
                            MainDataGridView.Rows(row.Index).Cells(3).Value = inGameName
                        End If
                        Exit For
                    End If
                Next

            Next

            MainDataGridView.AutoResizeColumns()

        Catch ex As Exception
            Glob.GE("", ex, Glob.IsDebug)
        End Try
    End Sub

    Private Sub CollapseToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CollapseToolStripMenuItem.Click
        Try
            MainDataGridView_AllRowsVisible(False)
        Catch ex As Exception
            Glob.GE("", ex, Glob.IsDebug)
        End Try
    End Sub

    Private Sub ExpandToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExpandToolStripMenuItem.Click
        Try
            MainDataGridView_AllRowsVisible(True)
        Catch ex As Exception
            Glob.GE("", ex, Glob.IsDebug)
        End Try
    End Sub

    Private Sub GoogleToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GoogleToolStripMenuItem.Click
        Try
            If MainDataGridView.Focused Then
                ' Searches the web for the first selected cell's text, whatever its column, and
                ' only while the grid has focus. With no cell selected, the index throws and the
                ' error goes to Glob.GE.
                Dim sSetting As String = MainDataGridView.SelectedCells(0).Value.ToString
                Process.Start("https://www.google.com/search?q=iRacing " & sSetting)
            End If
        Catch ex As Exception
            Glob.GE("", ex, Glob.IsDebug)
        End Try
    End Sub
#End Region

#Region "Functions"

    ''' <summary>
    ''' Reads the values from the ini files into the setting ojbect. If ini file is a commment then add the line 
    ''' </summary>
    ''' <param name="filePath"></param>
    ''' <remarks></remarks>
    Private Function ReadINIFileValues(filePath As String) As List(Of String)

        Try

            Dim iniFile As New List(Of String)

            Dim aline As String
            Using sr As New StreamReader(filePath)
                Do While sr.EndOfStream = False
                    ' A "[Graphics]" line is added here as a header. The checks below do not add
                    ' it again, because it has no "=".
                    aline = sr.ReadLine
                    'if there is a square bracket in the first position of line then add the line as a header line [value], This contains the ini filename
                    If aline.Trim.StartsWith("[") Then iniFile.Add(aline.Replace(vbNewLine, String.Empty).Trim)

                    'now look for group comments and the setting lines 
                    Dim s() As String = aline.Split(";")

                    ' For example, "Fps=60" gives "Fps|60|None" and "Fps = 60 ; frame cap" gives
                    ' "Fps|60|frame cap". Lines with more than one ";" or more than one "=" add
                    ' nothing, and neither do comment-only lines such as "; text".
                    If s.Count = 1 Then
                        Dim ss() As String = s(0).Split("=")
                        If ss.Count = 2 Then
                            iniFile.Add(ss(0).Trim & "|" & ss(1).Trim & "|None")
                        End If
                    ElseIf s.Count = 2 Then
                        Dim ss() As String = s(0).Split("=")
                        If ss.Count = 2 Then
                            iniFile.Add(ss(0).Trim & "|" & ss(1).Trim & "|" & s(1).Trim)
                        End If
                    End If

                Loop
            End Using
            ' Lines keep file order, so each header is followed by its own settings when
            ' MainDataGridView_AddINIFileValues builds the grid.
            Return iniFile

        Catch ex As Exception
            Glob.GE("", ex, True)
            ' Returning Nothing rather than an empty list tells MainDataGridView_AddINIFileValues
            ' that the read failed.
            Return Nothing
        End Try

    End Function

    'purge old backup files in the backup folder
    Private Sub PurgeOldFileBackups()
        Try
            ' Only names containing the backup prefix are considered; other files are left alone.
            ' Load creates a backups folder under Glob.PathApp before calling this.
            For Each backupFile As String In Directory.EnumerateFiles(Glob.PathAppBackups)
                If Not backupFile.Contains("iRacingConfig-backup-") Then Continue For

                'delete any old files
                Try

                    Dim fi = New FileInfo(backupFile)
                    ' Age comes from the date stamped in the name after 'iRacingConfig-backup-', as
                    ' File.Move keeps the ini file's last write time. A name without that date is
                    ' kept.
                    If DateTime.ParseExact(fi.Name.Substring(21, 10), "yyyy-MM-dd", Nothing) < DateTime.Now.AddDays(-30) Then
                        fi.Delete()
                    End If
                Catch

                End Try
            Next

            'purge profile backup files
            For Each backupFile As String In Directory.GetFiles(Glob.PathProfiles, "*iRacingConfig-backup-*", SearchOption.AllDirectories)
                If Not backupFile.Contains("iRacingConfig-backup-") Then Continue For

                'delete any old files
                Try

                    Dim fi = New FileInfo(backupFile)
                    ' Same 30-day rule as above. A name whose characters 21 to 30 are not a date
                    ' throws, and the empty Catch keeps that file.
                    If DateTime.ParseExact(fi.Name.Substring(21, 10), "yyyy-MM-dd", Nothing) < DateTime.Now.AddDays(-30) Then
                        fi.Delete()
                    End If
                Catch

                End Try
            Next

        Catch ex As Exception
            Glob.GE("", ex, Glob.IsDebug)
        End Try
    End Sub
#End Region

End Class
