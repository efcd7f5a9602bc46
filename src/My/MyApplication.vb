' Handles a command-line switch that restarts the Windows service named sibackend, then cancels
' application startup so the program exits without showing its UI.
Imports System.ServiceProcess

Namespace My
Partial Friend Class MyApplication

    Private Sub MyApplication_Startup(sender As Object, e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
        ' Loop through Application.CommandLineArgs
        ' Using For Each
        For Each s As String In e.CommandLine
            If s = "/start_backend_service" Then
                Dim service As New ServiceProcess.ServiceController("sibackend")
                Try
                    If service.Status = ServiceControllerStatus.Running Then
                        service.Stop()
                        ' Each wait is capped at 20 seconds, and a timeout throws, which skips the
                        ' remaining steps.
                        service.WaitForStatus(ServiceControllerStatus.Stopped, New TimeSpan(0, 0, 20))
                    End If
                    service.Start()
                    service.WaitForStatus(ServiceControllerStatus.Running, New TimeSpan(0, 0, 20))
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
                
                ' Set after both success and failure, so this switch never opens the normal UI.
                e.Cancel = True
                Exit For
            End If
        Next
    End Sub
End Class
End Namespace
