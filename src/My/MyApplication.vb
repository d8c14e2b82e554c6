' Handles application shutdown and unhandled exceptions: both clear ejecutarPresTent, while
' shutdown also appends this process's ID to closableProcessIDs and then kills the process.
Namespace My

    Partial Friend Class MyApplication

        Private Sub MyApplication_Shutdown(sender As Object, e As EventArgs) Handles Me.Shutdown
            Try
                Dim currentProcess As Process = Process.GetCurrentProcess()
                ' In VB, comparing a String with Nothing is also true for an empty string, so an
                ' empty list gets the bare ID with no leading separator.
                If Config.curConf.closableProcessIDs = Nothing Then
                    Config.curConf.closableProcessIDs = currentProcess.Id.ToString()
                Else
                    ' IDs are pipe-separated, e.g. "412" becomes "412|980".
                    Config.curConf.closableProcessIDs = Config.curConf.closableProcessIDs & "|" & currentProcess.Id.ToString()
                End If
                Config.curConf.ejecutarPresTent = False
                ' Kill ends the process at once, so the setting changes must come before it.
                currentProcess.Kill()
            Catch ex As Exception
                Debug.debugg.handleMessage(ex, Config.curConf.developingMachine, True)
            End Try
        End Sub

        Private Sub MyApplication_UnhandledException(sender As Object, e As Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
            Try
                Debug.debugg.debugLog(e.Exception, Config.curConf.developingMachine, CStr(Config.curConf.developingMachine))
                Config.curConf.ejecutarPresTent = False
                ' Setting ExitApplication to True makes the application end after this handler
                ' returns.
                e.ExitApplication = True
            Catch ex As Exception
                Debug.debugg.debugLog(ex, Config.curConf.developingMachine, CStr(Config.curConf.developingMachine))
            End Try
        End Sub

    End Class

End Namespace
