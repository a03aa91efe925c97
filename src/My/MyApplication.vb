' Writes timestamped startup and shutdown markers to the application log, and sends any unhandled
' exception to the shared error handler in Glob, so every session's start, end and crashes are
' recorded.
Namespace My

    Partial Friend Class MyApplication

        Private Sub MyApplication_Shutdown(sender As Object, e As EventArgs) Handles Me.Shutdown
            ' CR adds a newline on top of the one Log appends, leaving a blank line after each
            ' session's entries.
            Glob.Log(DateTime.Now & ": iRacingConfig Shutdown ---->" & CR)
        End Sub

        Private Sub MyApplication_Startup(sender As Object, e As Global.Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            Try
                Glob.Log(DateTime.Now & ": iRacingConfig Startup ---->")
            Catch ex As Exception

            End Try
        End Sub

        Private Sub MyApplication_UnhandledException(sender As Object, e As Global.Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
            Try
                ' IsDebug is passed as AlertUser, so the error message box appears only when a
                ' debugger is attached; otherwise the exception is only logged.
                GE("UHE", e.Exception, IsDebug)
            Catch
            End Try
        End Sub

    End Class

End Namespace
