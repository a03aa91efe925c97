<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A program folder and a game folder, copied from stubs/iRacing, under a new temporary folder,
''' with Glob's paths pointed at them and the session state cleared. Open shows the main form.
''' </summary>
Friend Class TestFolders
    Implements IDisposable

    Friend ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "iRacingConfigTests", Guid.NewGuid().ToString("N")) & Glob.Sep
    Friend Form As MainForm

    Friend Sub New()
        Glob.PathApp = Root
        Glob.PathAppBackups = Root & "Backups" & Glob.Sep
        Glob.PathProfiles = Root & "Profiles" & Glob.Sep
        Glob.PathLog = Root & "iRacingConfig.log"
        Glob.PathiRacingDocs = Root & "iRacing" & Glob.Sep
        Glob.ProfileIsEdited = False
        Glob.ProfileSelected = String.Empty
        Global.iRacingConfig.My.Settings.Reset()
        CopyStubs(Glob.PathiRacingDocs)
    End Sub

    ''' <summary>
    ''' Copies the stand-in ini files into a folder, such as a profile folder.
    ''' </summary>
    Friend Shared Function CopyStubs(folder As String) As String
        Directory.CreateDirectory(folder)
        For Each f In Directory.GetFiles(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "iRacing"))
            File.Copy(f, Path.Combine(folder, Path.GetFileName(f)), True)
        Next
        Return folder
    End Function

    Friend Function Open() As MainForm
        Form = New MainForm()
        Form.Show()
        Application.DoEvents()
        Return Form
    End Function

    ''' <summary>
    ''' The grid row whose first cell holds the setting name.
    ''' </summary>
    Friend Function Row(name As String) As DataGridViewRow
        Return Form.MainDataGridView.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(0).Value) = name)
    End Function

    ''' <summary>
    ''' Types a value into a setting's cell as a user would: begin edit, type, end edit.
    ''' </summary>
    Friend Sub Edit(name As String, value As String, Optional column As Integer = 1)
        Dim grid = Form.MainDataGridView
        Row(name).Visible = True
        grid.CurrentCell = Row(name).Cells(column)
        grid.BeginEdit(True)
        grid.EditingControl.Text = value
        grid.EndEdit()
    End Sub

    ''' <summary>
    ''' Raises the grid's CellClick for a row, as a click on its first cell does.
    ''' </summary>
    Friend Sub Click(name As String)
        GetType(DataGridView).GetMethod("OnCellClick", BindingFlags.Instance Or BindingFlags.NonPublic).
            Invoke(Form.MainDataGridView, {New DataGridViewCellEventArgs(0, Row(name).Index)})
    End Sub

    Friend Sub Dispose() Implements IDisposable.Dispose
        If Form IsNot Nothing AndAlso Not Form.IsDisposed Then
            Glob.ProfileIsEdited = False
            Form.Close()
            Form.Dispose()
        End If
        Directory.Delete(Root, True)
    End Sub
End Class

''' <summary>
''' Answers the program's MessageBox and InputBox dialogs while it lives: a WinForms Timer finds
''' the open dialog form, types into its text box, clicks the button asked for and records the
''' dialog's text. An answer is a button's text, such as "Yes"; "OK:name" types name first. A
''' dialog past the answers given is closed with its first button, so a test never hangs.
''' </summary>
Friend Class Dialogs
    Implements IDisposable

    Friend ReadOnly Texts As New List(Of String)
    Private ReadOnly Answers As Queue(Of String)
    Private ReadOnly Answered As New HashSet(Of Form)
    Private WithEvents Ticker As New Timer With {.Interval = 50}

    Friend Sub New(ParamArray answers As String())
        Me.Answers = New Queue(Of String)(answers)
        Ticker.Start()
    End Sub

    Private Sub Ticker_Tick(sender As Object, e As EventArgs) Handles Ticker.Tick
        Dim dialog = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Modal AndAlso Not Answered.Contains(f))
        If dialog Is Nothing Then Return
        Answered.Add(dialog)
        ' MessageBox draws its text itself and keeps it in this field; InputBox shows it in a label.
        Dim message = dialog.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
        Texts.Add(If(message Is Nothing, dialog.Controls.OfType(Of Label).First().Text, CStr(message.GetValue(dialog))))
        Dim answer = If(Answers.Count > 0, Answers.Dequeue(), "").Split({":"c}, 2)
        If answer.Length = 2 Then dialog.Controls.OfType(Of TextBox).First().Text = answer(1)
        Dim buttons = dialog.Controls.OfType(Of Button)()
        Dim button = If(buttons.FirstOrDefault(Function(b) b.Text = answer(0)), buttons.First())
        button.PerformClick()
    End Sub

    Friend Sub Dispose() Implements IDisposable.Dispose
        Ticker.Dispose()
    End Sub
End Class
