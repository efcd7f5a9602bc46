' Stand-in for System.ServiceProcess's ServiceController, which Mono does not implement on Linux.
' It knows one service, "sibackend": the service stand-in SiBackendService.exe beside this
' assembly, which records its process id in <local application data>/sibackend/service.pid. The
' service counts as installed while that program is there.
Imports System.IO

Namespace System.ServiceProcess

    Public Enum ServiceControllerStatus
        Stopped = 1
        StartPending = 2
        StopPending = 3
        Running = 4
    End Enum

    Public Class ServiceController
        Public Property ServiceName As String

        Public Sub New()
        End Sub

        Public Sub New(ByVal name As String)
            ServiceName = name
        End Sub

        Private ReadOnly Property PidFile As String
            Get
                If ServiceName <> "sibackend" OrElse Not File.Exists(Program) Then
                    Throw New InvalidOperationException(String.Format("Service {0} was not found on computer '.'.", ServiceName))
                End If
                Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "sibackend", "service.pid")
            End Get
        End Property

        Private Shared ReadOnly Property Program As String
            Get
                Return Path.Combine(Path.GetDirectoryName(GetType(ServiceController).Assembly.Location), "SiBackendService.exe")
            End Get
        End Property

        Private Function ServiceProcess() As Process
            If Not File.Exists(PidFile) Then Return Nothing
            Try
                Dim running = Process.GetProcessById(CInt(File.ReadAllText(PidFile).Trim()))
                If Not running.HasExited Then Return running
            Catch ex As ArgumentException
            End Try
            Return Nothing
        End Function

        ''' <summary>
        ''' Read afresh on every call, where the framework class caches Status until Refresh; only
        ''' Stopped or Running is returned.
        ''' </summary>
        Public ReadOnly Property Status As ServiceControllerStatus
            Get
                Return If(ServiceProcess() Is Nothing, ServiceControllerStatus.Stopped, ServiceControllerStatus.Running)
            End Get
        End Property

        Public Sub Start()
            If Status = ServiceControllerStatus.Running Then
                Throw New InvalidOperationException(String.Format("Cannot start service {0} on computer '.'.", ServiceName))
            End If
            Process.Start(Program)
        End Sub

        ''' <summary>
        ''' Does nothing when no process runs, where the framework class throws
        ''' InvalidOperationException; a running one is killed outright.
        ''' </summary>
        Public Sub [Stop]()
            Dim running = ServiceProcess()
            If running IsNot Nothing Then running.Kill()
        End Sub

        Public Sub WaitForStatus(ByVal desiredStatus As ServiceControllerStatus, ByVal timeout As TimeSpan)
            Dim deadline = DateTime.Now + timeout
            While Status <> desiredStatus
                If DateTime.Now > deadline Then Throw New TimeoutException("Time out has expired and the operation has not been completed.")
                Threading.Thread.Sleep(100)
            End While
        End Sub
    End Class

    ''' <summary>What WaitForStatus throws when the time runs out.</summary>
    Public Class TimeoutException
        Inherits SystemException

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
    End Class
End Namespace
