''' <summary>
''' Checks the program's logging: the error call's log lines and alert, the startup and shutdown
''' lines written by the application object, and a load that carries on when one game ini file is
''' missing. Each test reads the log under its own fresh temporary root, so lines from earlier runs
''' cannot match.
''' </summary>
Public Class LogTests

    <Fact>
    Public Sub GELogsTheErrorAndItsFirstInnerErrorToBothLogsAndAlertsOnlyWhenAsked()
        Using t As New TestFolders()
            ' A fresh GUID in every message keeps matches to this run; this matters for the second
            ' log in the system temp folder, which lies outside the test root and is never
            ' deleted.
            Dim mark = Guid.NewGuid().ToString()
            Dim err = New Exception("outer " & mark, New Exception("inner " & mark, New Exception("deepest " & mark)))

            Using d As New Dialogs("OK")
                ' With False no dialog may appear; with True exactly one must appear, naming the
                ' call's label and the first inner message.
                Glob.GE("quiet", err, False)
                Assert.Empty(d.Texts)
                Glob.GE("loud", err, True)
                Dim message = Assert.Single(d.Texts)
                Assert.StartsWith("Uh-oh, an error ocurred (loud)", message)
                Assert.Contains("inner " & mark, message)
            End Using

            Dim log = File.ReadAllText(Glob.PathLog)
            Assert.Contains(": Exception error occurred (quiet) - outer " & mark, log)
            Assert.Contains(": Exception error occurred (loud) - outer " & mark, log)
            Assert.Contains(": Inner Exception error - ", log)
            Assert.Contains("inner " & mark, log)
            ' Only one level of inner error reaches the log, so the deepest message must be
            ' absent.
            Assert.DoesNotContain("deepest", log)
            Assert.Contains("(quiet) - outer " & mark, File.ReadAllText(Path.GetTempPath() & Glob.Sep & "iRacingConfig.log"))
        End Using
    End Sub

    <Fact>
    Public Sub StartupAndShutdownLinesReachTheLog()
        Using t As New TestFolders()
            Dim app = New Global.iRacingConfig.My.MyApplication()
            Dim raise = Sub(name As String, args As Object())
                            ' OnStartup and OnShutdown are protected members of
                            ' WindowsFormsApplicationBase, so reflection calls them on the
                            ' instance without running the application.
                            GetType(ApplicationServices.WindowsFormsApplicationBase).GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(app, args)
                        End Sub

            raise("OnStartup", {New ApplicationServices.StartupEventArgs(New ObjectModel.ReadOnlyCollection(Of String)({}))})
            raise("OnShutdown", {})

            Dim lines = File.ReadAllLines(Glob.PathLog)
            Assert.EndsWith(": iRacingConfig Startup ---->", lines(0))
            Assert.EndsWith(": iRacingConfig Shutdown ---->", lines(1))
            ' An empty line follows the shutdown line, so the third line read is blank.
            Assert.Equal("", lines(2))
        End Using
    End Sub

    <Fact>
    Public Sub AnIniFileThatCannotBeReadLeavesOnlyItsRowsOut()
        Using t As New TestFolders()
            File.Delete(Glob.PathiRacingDocs & "camera.ini")
            Using d As New Dialogs()
                t.Open()
                ' Assert.All also passes when no dialog appears; it only requires that any dialog
                ' shown names camera.ini.
                Assert.All(d.Texts, Sub(text) Assert.Contains("camera.ini", text))
            End Using

            Assert.Equal("[core.ini]", t.Row("+[Monitors]").Cells(1).Value)
            Assert.Equal("Full screen", t.Row("fullScreen").Cells(3).Value)
            ' No group row points at camera.ini, while rows from core.ini and app.ini still load.
            Assert.DoesNotContain(t.Form.MainDataGridView.Rows.Cast(Of DataGridViewRow), Function(r) CStr(r.Cells(1).Value) = "[camera.ini]")
        End Using
    End Sub

End Class
