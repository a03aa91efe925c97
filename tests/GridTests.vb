''' <summary>
''' Drives the main grid through TestFolders and checks which rows it shows. Group rows carry a + or
''' - marker in their first cell, and their setting rows sit beneath them. The tests also cover the
''' search box, cell edits, the in-game name column and the About dialog. Rows are found by their
''' exact first-cell text, so a group row must be looked up under its current marker.
''' </summary>
Public Class GridTests

    ''' <summary>
    ''' Lists the first-cell text of the visible rows in grid order, so a test can compare exactly
    ''' what is on screen, group rows included.
    ''' </summary>
    Private Shared Function Shown(t As TestFolders) As String()
        Return t.Form.MainDataGridView.Rows.Cast(Of DataGridViewRow).Where(Function(r) r.Visible).Select(Function(r) CStr(r.Cells(0).Value)).ToArray()
    End Function

    <Fact>
    Public Sub ClickingAGroupRowFlipsItsMarkerAndShowsOrHidesItsRowsForEveryGroup()
        Using t As New TestFolders()
            t.Open()
            For Each group In {"Graphics", "Camera"}
                ' Index + 1 takes the row just below the group row, which relies on each group's
                ' settings following their group row in the grid.
                Dim first = CStr(t.Form.MainDataGridView.Rows(t.Row("+[" & group & "]").Index + 1).Cells(0).Value)

                t.Click("+[" & group & "]")
                Assert.True(t.Row(first).Visible, group)
                ' The test expects loudnessEngine to lie outside the group just opened, so it must
                ' stay hidden: a click opens only its own group.
                Assert.False(t.Row("loudnessEngine").Visible)

                ' After the first click the group row reads -[group], and looking it up under +
                ' again would fail because Row matches text exactly.
                t.Click("-[" & group & "]")
                Assert.False(t.Row(first).Visible, group)
                Assert.True(t.Row("+[" & group & "]").Visible)
            Next
            ' Both groups are collapsed again, so only the 11 group rows remain visible.
            Assert.Equal(11, Shown(t).Length)
        End Using
    End Sub

    <Fact>
    Public Sub ExpandAllAndCollapseAllShowOrHideEverySettingRow()
        Using t As New TestFolders()
            Dim form = t.Open()
            ' These row objects are captured once and checked after both menu clicks, so the
            ' checks hold only if expanding and collapsing change the rows in place rather than
            ' rebuilding them.
            Dim rows = form.MainDataGridView.Rows.Cast(Of DataGridViewRow).ToArray()

            form.ExpandToolStripMenuItem.PerformClick()
            Assert.All(rows, Sub(r) Assert.True(r.Visible))
            ' Every group row now carries -, and there are 11 of them; the same 11 are all that
            ' stay visible after collapsing.
            Assert.Equal(11, rows.Count(Function(r) CStr(r.Cells(0).Value).StartsWith("-[")))

            form.CollapseToolStripMenuItem.PerformClick()
            ' After collapsing, a row is visible exactly when its first cell starts with +[.
            Assert.All(rows, Sub(r) Assert.Equal(CStr(r.Cells(0).Value).StartsWith("+["), r.Visible))
            Assert.Equal(11, Shown(t).Length)
        End Using
    End Sub

    <Fact>
    Public Sub SearchShowsMatchingRowsWithTheirGroupAndClearingShowsAllLines()
        Using t As New TestFolders()
            Dim form = t.Open()

            form.SearchToolStripTextBox.Text = "fov"
            ' Matching ignores case, since lowercase fov finds FOV, and each match brings its
            ' group row, still marked +, ahead of it.
            Assert.Equal({"+[Camera]", "drivingCamFOV", "virtualMirrorFOV"}, Shown(t))

            form.SearchToolStripTextBox.Text = "mirror"
            ' Results keep grid order, so the Mirrors group and its two matches come before
            ' Camera's single match.
            Assert.Equal({"+[Mirrors]", "VirtualMirrors", "MaxCockpitMirrors", "+[Camera]", "virtualMirrorFOV"}, Shown(t))

            form.SearchToolStripTextBox.Text = ""
            ' Clearing the search shows every row, settings included, not the collapsed view the
            ' form opens with.
            Assert.All(form.MainDataGridView.Rows.Cast(Of DataGridViewRow), Sub(r) Assert.True(r.Visible))
        End Using
    End Sub

    <Fact>
    Public Sub EditingAValueMarksTheCellAndTheProfileAndLogsTheChange()
        Using t As New TestFolders()
            Dim form = t.Open()
            Dim saveImage = form.ProfileSaveToolStripButton.Image

            ' The reload test reads 1280 back from the file, so retyping the value already held
            ' changes nothing: no edited flag, no colour, same save image.
            t.Edit("windowedWidth", "1280")
            Assert.False(Glob.ProfileIsEdited)
            Assert.NotEqual(Color.Khaki, t.Row("windowedWidth").Cells(1).Style.BackColor)
            Assert.Same(saveImage, form.ProfileSaveToolStripButton.Image)

            t.Edit("windowedWidth", "1600")
            Assert.True(Glob.ProfileIsEdited)
            Assert.Equal(Color.Khaki, t.Row("windowedWidth").Cells(1).Style.BackColor)
            Assert.NotSame(saveImage, form.ProfileSaveToolStripButton.Image)
            ' The log line quotes both the old and the new value.
            Assert.Contains(": Value changed: ""windowedWidth"" from ""1280"" to ""1600""", File.ReadAllText(Glob.PathLog))
        End Using
    End Sub

    <Fact>
    Public Sub EditingWarnsWhenANumberBecomesTextAndTakesOutSemicolons()
        Using t As New TestFolders()
            t.Open()

            Using d As New Dialogs("OK")
                ' The warning is answered OK and the text is kept anyway, as the check after this
                ' block shows.
                t.Edit("windowedWidth", "wide")
                Assert.StartsWith("Warning: The new value you have entered is not a number.", Assert.Single(d.Texts))
            End Using
            Assert.Equal("wide", t.Row("windowedWidth").Cells(1).Value)

            Using d As New Dialogs()
                t.Edit("voicePack", "Jim;Bob")
                ' No dialog comes for the semicolon; it is dropped silently.
                Assert.Empty(d.Texts)
            End Using
            Assert.Equal("JimBob", t.Row("voicePack").Cells(1).Value)
        End Using
    End Sub

    <Fact>
    Public Sub InGameNamesComeFromTheMapLoadFilledAndTheNamesButtonHidesThem()
        Using t As New TestFolders()
            Dim form = t.Open()
            ' Column 3 holds the in-game name; fullScreen gets one at load, while cameraShake has
            ' none, so its cell is Nothing.
            Assert.Equal("Full screen", t.Row("fullScreen").Cells(3).Value)
            Assert.Null(t.Row("cameraShake").Cells(3).Value)

            ' A name added to Glob.InGameSettingName shows only after a reload refills the grid;
            ' the reload asks nothing because no edit is pending.
            Glob.InGameSettingName("cameraShake") = "Camera shake"
            form.ProfileReloadToolStripButton.PerformClick()
            Assert.Equal("Camera shake", t.Row("cameraShake").Cells(3).Value)

            Dim column = form.MainDataGridView.Columns("InGameName")
            Assert.True(column.Visible)
            ' Each click of the names button toggles the column, so two clicks bring it back.
            form.InGameNameToolStripButton.PerformClick()
            Assert.False(column.Visible)
            form.InGameNameToolStripButton.PerformClick()
            Assert.True(column.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub AboutShowsVersionModeSystemWebsiteAndLogPath()
        Using t As New TestFolders()
            Dim form = t.Open()
            Using d As New Dialogs("OK")
                form.AboutToolStripMenuItem.PerformClick()
                Dim message = Assert.Single(d.Texts)
                Assert.Contains("Version: " & vbTab & Application.ProductVersion, message)
                ' In a 64-bit process IntPtr.Size is 8, so the line reads 64-bit; a 32-bit process
                ' gives 4 and 32.
                Assert.Contains("Mode: " & vbTab & "Process mode " & IntPtr.Size * 8 & "-bit", message)
                Assert.Contains("System: " & vbTab & Environment.OSVersion.VersionString, message)
                ' Only the start of the website value is checked.
                Assert.Contains("Website: " & vbTab & "http", message)
                Assert.Contains("Log File:" & vbTab & Glob.PathLog, message)
            End Using
        End Using
    End Sub

End Class
