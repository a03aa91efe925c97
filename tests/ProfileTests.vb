''' <summary>
''' Covers the profile toolbar: selecting, saving, copying, deleting, reloading and installing
''' profiles, plus the startup purge of old backups and the close prompt. Each test builds profile
''' folders with AddProfile, opens the form, then changes the combo box selection or clicks a
''' button. Prompts are answered through Dialogs in the order they appear. Results are read back
''' from the grid, the combo box and the ini files on disk, whose saved lines are rebuilt with Line.
''' A profile from AddProfile differs from the game folder only by fullScreen=1, so that value shows
''' which folder a load came from.
''' </summary>
Public Class ProfileTests

    ''' <summary>
    ''' Adds a profile folder copied from the stand-in, with fullScreen=1 to tell it from the game's.
    ''' </summary>
    Private Shared Function AddProfile(Optional name As String = "Race") As String
        Dim folder = TestFolders.CopyStubs(Glob.PathProfiles & name & Glob.Sep)
        ' Replace works only if the copied app.ini holds fullScreen=0 exactly; StartTests reads 0
        ' for it.
        File.WriteAllText(folder & "app.ini", File.ReadAllText(folder & "app.ini").Replace("fullScreen=0", "fullScreen=1"))
        Return folder
    End Function

    Private Shared Function Line(setting As String, description As String, Optional padding As Integer = 40) As String
        ' Builds a line as saved files write it: name=value padded to 40 characters (50 in
        ' rendererDX11.ini), a tab, then a semicolon and the description. For example,
        ' fullScreen=1 is 12 characters, so 28 spaces follow it.
        Return setting.PadRight(padding) & vbTab & "; " & description
    End Function

    Private Shared Function Profiles(form As MainForm) As String()
        ' Sorting lets checks ignore the order in which items were added; expected arrays must be
        ' sorted the same way, as the case test does.
        Return form.ProfileToolStripComboBox.Items.Cast(Of String).OrderBy(Function(p) p).ToArray()
    End Function

    <Fact>
    Public Sub SelectLoadsTheProfileFolderAndCurrentLoadsTheGameFolder()
        Using t As New TestFolders()
            AddProfile()
            Dim form = t.Open()

            ' Setting SelectedItem triggers the load of the profile folder: fullScreen reads 1,
            ' and Save is enabled for a named profile.
            form.ProfileToolStripComboBox.SelectedItem = "Race"
            Assert.Equal("1", t.Row("fullScreen").Cells(1).Value)
            Assert.True(form.ProfileSaveToolStripButton.Enabled)

            ' This file is written after start, when the game files were already copied into the
            ' current profile folder, so reading 90 proves that choosing the current profile
            ' rereads the game folder.
            File.WriteAllText(Glob.PathiRacingDocs & "camera.ini", "[Camera]" & vbLf & "drivingCamFOV=90")
            form.ProfileToolStripComboBox.SelectedItem = "iRacing Current"
            Assert.Equal("90", t.Row("drivingCamFOV").Cells(1).Value)
            Assert.Equal("0", t.Row("fullScreen").Cells(1).Value)
            Assert.False(form.ProfileSaveToolStripButton.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub LeavingAnEditedProfileAsksAndYesSavesItIntoTheProfileLeft()
        Using t As New TestFolders()
            Dim race = AddProfile()
            Dim form = t.Open()

            ' Edits to 'iRacing Current' are not offered a save.
            t.Edit("windowedWidth", "1400")
            ' Dialogs with no answers still records and closes any prompt, so the empty list shows
            ' that no question was asked.
            Using d As New Dialogs()
                form.ProfileToolStripComboBox.SelectedItem = "Race"
                Assert.Empty(d.Texts)
            End Using

            ' Loading Race dropped the 1400 edit, so this edit is made on Race.
            t.Edit("windowedWidth", "1600")
            Using d As New Dialogs("No")
                form.ProfileToolStripComboBox.SelectedItem = "iRacing Current"
                Assert.Single(d.Texts)
            End Using
            ' No discards the edit, and the Race file keeps its old width.
            Assert.DoesNotContain("1600", File.ReadAllText(race & "app.ini"))

            ' Reselecting Race reloads it from disk, so the edit has to be made again before the
            ' Yes case.
            form.ProfileToolStripComboBox.SelectedItem = "Race"
            t.Edit("windowedWidth", "1600")
            Using d As New Dialogs("Yes")
                form.ProfileToolStripComboBox.SelectedItem = "iRacing Current"
                Assert.Equal("Do you want to save the changes you've made to the current profile?", Assert.Single(d.Texts))
            End Using
            ' Yes writes into Race, the profile being left, not into the one now selected;
            ' windowedWidth's description is None.
            Assert.Contains(Line("windowedWidth=1600", "None"), File.ReadAllLines(race & "app.ini"))
            Assert.False(Glob.ProfileIsEdited)
        End Using
    End Sub

    <Fact>
    Public Sub SaveBacksUpTheProfileAndWritesPaddedIniFilesThatLoadTheSame()
        Using t As New TestFolders()
            Dim race = AddProfile()
            Dim form = t.Open()
            form.ProfileToolStripComboBox.SelectedItem = "Race"
            t.Edit("windowedWidth", "1600")

            form.ProfileSaveToolStripButton.PerformClick()

            ' Saving makes one backup per ini file, four here, inside the profile folder, each
            ' named with the backup prefix and ending in its file name.
            Assert.Equal(4, Directory.GetFiles(race, "iRacingConfig-backup-*").Length)
            Dim backup = File.ReadAllText(Directory.GetFiles(race, "iRacingConfig-backup-*-app.ini").Single())
            Assert.Contains("fullScreen=1", backup)
            ' The backup holds the file as it was before the save: Race's fullScreen=1, but not
            ' the new width.
            Assert.DoesNotContain("1600", backup)
            Dim app = File.ReadAllLines(race & "app.ini")
            Assert.Equal("[Graphics]", app(0))
            Assert.Equal(Line("fullScreen=1", "Run full screen (1) or in a window (0)"), app(1))
            Assert.Contains(Line("windowedWidth=1600", "None"), app)
            ' Sections are separated by one blank line, so the line after the first blank one is
            ' the next section header, [Sound].
            Assert.Equal("[Sound]", app(Array.IndexOf(app, "") + 1))
            Assert.Contains(Line("ShadowMapType=2", "0 off, 1 cars, 2 everything", 50), File.ReadAllLines(race & "rendererDX11.ini"))
            ' After saving, the edited cell's Khaki mark gives way to LightYellow.
            Assert.Equal(Color.LightYellow, t.Row("windowedWidth").Cells(1).Style.BackColor)
            Assert.Equal("iRacingConfig - Saved successfully.", form.Text)
            Assert.False(Glob.ProfileIsEdited)

            Dim saved = Snapshot(form)
            ' Reloading with nothing pending asks nothing, and an equal snapshot shows that the
            ' written files read back into the same grid.
            form.ProfileReloadToolStripButton.PerformClick()
            Assert.Equal(saved, Snapshot(form))
        End Using
    End Sub

    Private Shared Function Snapshot(form As MainForm) As String()
        ' Joins each row's cell values with | so whole rows compare in grid order; visibility and
        ' colours are not part of the snapshot.
        Return form.MainDataGridView.Rows.Cast(Of DataGridViewRow).
            Select(Function(r) String.Join("|", r.Cells.Cast(Of DataGridViewCell).Select(Function(c) CStr(c.Value)))).ToArray()
    End Function

    <Fact>
    Public Sub CopyWritesTheGridWithUnsavedEditsIntoANewSelectedProfile()
        Using t As New TestFolders()
            Dim form = t.Open()
            t.Edit("windowedWidth", "1600")

            Using d As New Dialogs("OK")
                ' OK accepts the proposed name in the name prompt; any further dialog is closed
                ' with its first button.
                form.ProfileCopyToolStripButton.PerformClick()
            End Using

            Dim copy = Glob.PathProfiles & "iRacing Current - Copy(1)" & Glob.Sep
            Assert.Equal(4, Directory.GetFiles(copy).Length)
            ' The copy is written from the grid, so it holds the unsaved 1600 although nothing was
            ' saved.
            Assert.Contains(Line("windowedWidth=1600", "None"), File.ReadAllLines(copy & "app.ini"))
            Assert.Equal({"iRacing Current", "iRacing Current - Copy(1)"}, Profiles(form))
            ' The new profile is added to the list and selected, and the grid still shows 1600.
            Assert.Equal("iRacing Current - Copy(1)", form.ProfileToolStripComboBox.SelectedItem)
            Assert.Equal("1600", t.Row("windowedWidth").Cells(1).Value)
        End Using
    End Sub

    <Fact>
    Public Sub CopyProposesTheNextNumberAndRefusesEmptyInvalidAndListedNames()
        Using t As New TestFolders()
            AddProfile("Race - Copy(3)")
            Dim form = t.Open()
            form.ProfileToolStripComboBox.SelectedItem = "Race - Copy(3)"

            ' Answers by prompt: the first copy accepts the proposed name; the second cancels and
            ' confirms the notice; the third types a/b and confirms the refusal; the fourth types
            ' the current profile's name and confirms the refusal. The first copy shows one dialog
            ' and each later one two, seven in all.
            Using d As New Dialogs("OK", "Cancel", "OK", "OK:a/b", "OK", "OK:iRacing Current", "OK")
                For i = 1 To 4
                    form.ProfileCopyToolStripButton.PerformClick()
                Next
                Assert.Equal(7, d.Texts.Count)
                Assert.StartsWith("Enter a name for the new profile: ", d.Texts(0))
                ' Cancel makes InputBox return an empty string, which is reported as no profile
                ' added.
                Assert.Equal("No profile was added.", d.Texts(2))
                Assert.Equal("The profile name has invalid chracters. The profile could not be added", d.Texts(4))
                Assert.Equal("The profile name already exists. The profile could not be added", d.Texts(6))
            End Using

            ' Copying Race - Copy(3) proposed Race - Copy(4), one above the number in the name,
            ' while the copy test above got Copy(1) for a name without a number.
            Assert.Equal({"iRacing Current", "Race - Copy(3)", "Race - Copy(4)"}, Profiles(form))
            ' Only the first copy created a folder; the refused names left nothing on disk.
            Assert.Equal({"iRacing Current", "Race - Copy(3)", "Race - Copy(4)"}, Directory.GetDirectories(Glob.PathProfiles).Select(AddressOf Path.GetFileName).OrderBy(Function(p) p))
        End Using
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheFolderWithAllItHoldsAndGoesBackToCurrent()
        Using t As New TestFolders()
            Dim race = AddProfile()
            ' A file that is not an ini file must go too, so the whole folder has to be removed.
            File.WriteAllText(race & "notes.txt", "kept by the user")
            Dim form = t.Open()
            form.ProfileToolStripComboBox.SelectedItem = "Race"

            ' Mono, unlike Windows, raises SelectedIndexChanged with nothing selected when the
            ' selected item is removed; the helper closes the error dialogs of that load.
            Using d As New Dialogs("Yes", "OK")
                form.ProfileDeleteToolStripButton.PerformClick()
                ' Texts(0) is the Yes confirmation, and the success notice that follows starts
                ' with a space.
                Assert.Equal(" The profile was successfully deleted", d.Texts(1))
            End Using

            Assert.False(Directory.Exists(race))
            Assert.Equal({"iRacing Current"}, Profiles(form))
            Assert.Equal("iRacing Current", form.ProfileToolStripComboBox.SelectedItem)
            ' Back on the current profile, the grid shows the game folder's fullScreen=0.
            Assert.Equal("0", t.Row("fullScreen").Cells(1).Value)
        End Using
    End Sub

    <Fact>
    Public Sub DeleteRefusesCurrentInAnyCaseAndNoKeepsTheProfile()
        Using t As New TestFolders()
            Dim upper = AddProfile("IRACING CURRENT")
            Dim race = AddProfile()
            Dim form = t.Open()

            ' A profile named in capitals is still refused, so the comparison with the current
            ' profile ignores case.
            form.ProfileToolStripComboBox.SelectedItem = "IRACING CURRENT"
            Using d As New Dialogs("OK")
                form.ProfileDeleteToolStripButton.PerformClick()
                Assert.StartsWith("The 'iRacing Current' profile cannot be deleted.", Assert.Single(d.Texts))
            End Using

            form.ProfileToolStripComboBox.SelectedItem = "Race"
            Using d As New Dialogs("No")
                form.ProfileDeleteToolStripButton.PerformClick()
                Assert.Single(d.Texts)
            End Using

            Assert.True(Directory.Exists(upper))
            Assert.True(File.Exists(race & "app.ini"))
            ' Expected names are sorted the same way Profiles sorts the combo items, so both sides
            ' follow the same order.
            Assert.Equal({"IRACING CURRENT", "Race", "iRacing Current"}.OrderBy(Function(p) p), Profiles(form))
            Assert.Equal("Race", form.ProfileToolStripComboBox.SelectedItem)
        End Using
    End Sub

    <Fact>
    Public Sub ReloadAsksAboutUnsavedEditsAndNoKeepsThem()
        Using t As New TestFolders()
            Dim form = t.Open()
            t.Edit("windowedWidth", "1600")

            Using d As New Dialogs("No")
                ' No leaves both the grid and the edited flag untouched.
                form.ProfileReloadToolStripButton.PerformClick()
                Assert.Single(d.Texts)
            End Using
            Assert.Equal("1600", t.Row("windowedWidth").Cells(1).Value)
            Assert.True(Glob.ProfileIsEdited)

            Using d As New Dialogs("Yes")
                form.ProfileReloadToolStripButton.PerformClick()
            End Using
            ' Yes rereads the file, restoring 1280 and clearing the flag.
            Assert.Equal("1280", t.Row("windowedWidth").Cells(1).Value)
            Assert.False(Glob.ProfileIsEdited)
        End Using
    End Sub

    <Fact>
    Public Sub InstallMovesOnlyTheFourGameFilesToBackupsAndWritesTheGrid()
        Using t As New TestFolders()
            AddProfile()
            ' An extra ini file in the game folder shows that Install touches only the four files
            ' it writes.
            File.WriteAllText(Glob.PathiRacingDocs & "other.ini", "[Other]")
            Dim form = t.Open()
            form.ProfileToolStripComboBox.SelectedItem = "Race"
            t.Edit("windowedWidth", "1600")

            Using d As New Dialogs("No")
                form.ProfileInstallToolStripButton.PerformClick()
            End Using
            ' Answering No leaves the backups folder empty; the folder exists because startup
            ' creates it, so GetFiles can read it.
            Assert.Empty(Directory.GetFiles(Glob.PathAppBackups))

            Dim message As String
            Using d As New Dialogs("Yes", "OK")
                form.ProfileInstallToolStripButton.PerformClick()
                ' Texts(0) is the Yes confirmation; the second dialog lists every backup name and
                ' its file.
                message = d.Texts(1)
            End Using

            Dim backups = Directory.GetFiles(Glob.PathAppBackups).Select(AddressOf Path.GetFileName).ToArray()
            Assert.Equal(4, backups.Length)
            For Each name In {"app.ini", "rendererDX11.ini", "core.ini", "camera.ini"}
                Dim backup = Assert.Single(backups, Function(b) b.EndsWith("-" & name))
                ' Names carry the date, a four-digit time and seconds, matching the
                ' yyyy-MM-dd-hhmm-ss stamp used in the purge test.
                Assert.Matches("^iRacingConfig-backup-\d{4}-\d\d-\d\d-\d{4}-\d\d-", backup)
                Assert.Contains(backup, message)
                Assert.Contains(name, message)
            Next
            ' The app.ini backup holds the game's own fullScreen=0, so the old files were set
            ' aside before the new ones were written.
            Assert.Contains("fullScreen=0", File.ReadAllText(Glob.PathAppBackups & backups.Single(Function(b) b.EndsWith("app.ini"))))
            Assert.True(File.Exists(Glob.PathiRacingDocs & "other.ini"))
            Dim app = File.ReadAllLines(Glob.PathiRacingDocs & "app.ini")
            Assert.Contains(Line("fullScreen=1", "Run full screen (1) or in a window (0)"), app)
            ' The game's app.ini now holds Race's fullScreen=1 together with the unsaved 1600, so
            ' Install writes the grid rather than the profile files.
            Assert.Contains(Line("windowedWidth=1600", "None"), app)
            Assert.Contains(Line("ShadowMapType=2", "0 off, 1 cars, 2 everything", 50), File.ReadAllLines(Glob.PathiRacingDocs & "rendererDX11.ini"))
        End Using
    End Sub

    <Fact>
    Public Sub StartPurgesBackupsOlderThan30DaysFromBackupsAndProfiles()
        Using t As New TestFolders()
            Dim race = AddProfile()
            Directory.CreateDirectory(Glob.PathAppBackups)
            ' These files are 31 days old by name and, further down, 40 days old by write time, so
            ' they are past 30 days whichever measure the purge reads.
            Dim stamp = "iRacingConfig-backup-" & DateTime.Now.AddDays(-31).ToString("yyyy-MM-dd-hhmm-ss")
            Dim old = {Glob.PathAppBackups & stamp & "-app.ini", race & stamp & "-core.ini"}
            ' old.txt lacks the backup prefix, so it must survive the purge.
            Dim kept = Glob.PathAppBackups & "old.txt"
            For Each f In old.Concat({kept})
                File.WriteAllText(f, "")
            Next
            ' Backups made today of ini files last changed 40 days ago are kept.
            For Each f In Directory.GetFiles(Glob.PathiRacingDocs).Concat(Directory.GetFiles(race, "*.ini")).Concat(old).Concat({kept})
                File.SetLastWriteTime(f, DateTime.Now.AddDays(-40))
            Next
            Dim form = t.Open()
            form.ProfileToolStripComboBox.SelectedItem = "Race"
            ' Save makes four backups in Race even with no edits, and Install four in the backups
            ' folder; these are the eight counted at the end.
            form.ProfileSaveToolStripButton.PerformClick()
            Using d As New Dialogs("Yes", "OK")
                form.ProfileInstallToolStripButton.PerformClick()
            End Using
            ' Nothing is edited, so closing asks nothing; the next Open runs startup and its
            ' purge.
            form.Close()

            t.Open()

            Assert.All(old, Sub(f) Assert.False(File.Exists(f)))
            Assert.True(File.Exists(kept))
            Assert.Equal(4, Directory.GetFiles(Glob.PathAppBackups, "iRacingConfig-backup-*").Length)
            Assert.Equal(4, Directory.GetFiles(race, "iRacingConfig-backup-*").Length)
        End Using
    End Sub

    <Fact>
    Public Sub CloseAsksAboutUnsavedEditsThenKeepsTheWindowForTheNextLoad()
        Using t As New TestFolders()
            Dim form = t.Open()
            t.Edit("windowedWidth", "1600")
            Using d As New Dialogs("No")
                ' No cancels the close, so the form stays open and undisposed.
                form.Close()
                Assert.Single(d.Texts)
            End Using
            Assert.False(form.IsDisposed)
            Assert.True(form.Visible)

            ' Clearing the flag lets the next close go through without a prompt, and that close
            ' keeps the location, size and names button state for the next Open.
            Glob.ProfileIsEdited = False
            form.Location = New Point(70, 80)
            form.Size = New Size(800, 600)
            form.InGameNameToolStripButton.Checked = False
            form.Close()

            form = t.Open()
            Assert.Equal(New Point(70, 80), form.Location)
            Assert.Equal(New Size(800, 600), form.Size)
            Assert.False(form.InGameNameToolStripButton.Checked)
            Assert.False(form.MainDataGridView.Columns("InGameName").Visible)
            form.Close()

            ' A window saved as minimized is not restored that way: the next start opens Normal at
            ' the default 50,50 and 1024 by 768.
            Global.iRacingConfig.My.Settings.WindowsState = FormWindowState.Minimized
            form = t.Open()
            Assert.Equal(FormWindowState.Normal, form.WindowState)
            Assert.Equal(New Point(50, 50), form.Location)
            Assert.Equal(New Size(1024, 768), form.Size)
        End Using
    End Sub

End Class
