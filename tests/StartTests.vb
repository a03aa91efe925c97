''' <summary>
''' Checks a first start on fresh folders. The backups folder is created, the four game ini files
''' are copied into the current profile folder, and that profile is the only one listed and is
''' selected. Every group row is visible while its settings stay hidden. A group row's second cell
''' names its source file in lower case, as rendererDX11.ini shows, and a setting row holds the
''' name, value, description and in-game name.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub StartCopiesTheGameFilesAndShowsCollapsedGroups()
        Using t As New TestFolders()
            Dim form = t.Open()

            Assert.True(Directory.Exists(t.Root & "Backups"))
            For Each name In {"app.ini", "rendererDX11.ini", "core.ini", "camera.ini"}
                Assert.True(File.Exists(Glob.PathProfiles & "iRacing Current" & Glob.Sep & name), name)
            Next
            Assert.Equal({"iRacing Current"}, form.ProfileToolStripComboBox.Items.Cast(Of String))
            Assert.Equal("iRacing Current", form.ProfileToolStripComboBox.SelectedItem)

            Dim group = t.Row("+[Graphics]")
            Assert.Equal("[app.ini]", group.Cells(1).Value)
            Assert.True(group.Visible)
            Assert.Equal("[rendererdx11.ini]", t.Row("+[Shadows]").Cells(1).Value)
            Assert.Equal("[camera.ini]", t.Row("+[Camera]").Cells(1).Value)

            Dim setting = t.Row("fullScreen")
            Assert.False(setting.Visible)
            Assert.Equal({"fullScreen", "0", "Run full screen (1) or in a window (0)", "Full screen"},
                         setting.Cells.Cast(Of DataGridViewCell).Select(Function(c) CStr(c.Value)))
            Assert.Equal("None", t.Row("windowedWidth").Cells(2).Value)
        End Using
    End Sub

End Class
