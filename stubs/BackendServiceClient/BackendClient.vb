' Stand-in for the maker's client library of the backend service: each call is a POST of JSON
' to <service url>/<call>, answered with JSON; an error answer becomes a WebServiceException.
Imports System.ComponentModel
Imports System.IO
Imports System.Net
Imports System.Threading
Imports Newtonsoft.Json
Imports ServiceStack.ServiceClient.Web

Namespace BackendServiceClient

    Public Class BackendClient
        Private ReadOnly _url As String
        Private ReadOnly _form As ISynchronizeInvoke
        Private _running As Boolean = True
        Private _version As Integer

        ''' <summary>The running task's progress, raised on the form's thread each time it changes.</summary>
        Public Event DatabaseStatusChange(ByVal stp As ServerTaskProgress)

        Public Shared Function ServerInfo(ByVal url As String) As ServerInfo
            Dim info = Send(Of ServerInfo)(url, "serverinfo", Nothing)
            info.Url = url
            Return info
        End Function

        Public Sub New(ByVal serverinfo As ServerInfo, ByVal form As ISynchronizeInvoke)
            _url = serverinfo.Url
            _form = form
            _version = Post(Of ServerTaskState)("task").Version
            Dim poller As New Thread(AddressOf PollTask)
            poller.IsBackground = True
            poller.Start()
        End Sub

        Private Sub PollTask()
            While _running
                Try
                    Dim state = Post(Of ServerTaskState)("task", _version)
                    _version = state.Version
                    For Each progress In state.Progress
                        _form.BeginInvoke(New Action(Of ServerTaskProgress)(Sub(stp) RaiseEvent DatabaseStatusChange(stp)), New Object() {progress})
                    Next
                Catch ex As Exception
                End Try
                Thread.Sleep(250)
            End While
        End Sub

        Public Sub [Stop]()
            _running = False
        End Sub

        Public ReadOnly Property CurrentTask As String
            Get
                Return Post(Of ServerTaskState)("task").Name
            End Get
        End Property

        Public ReadOnly Property DatabaseClient As New DatabaseClient(Me)

        Public Sub CreateDatabase(ByVal name As String)
            Post(Of Object)("createdatabase", name)
        End Sub

        Public Sub DatabasesUpgrade()
            Post(Of Object)("upgrade")
        End Sub

        Public Sub Backup()
            Post(Of Object)("backup")
        End Sub

        Public Sub BackupOne(ByVal request As BackupOneRequest)
            Post(Of Object)("backupone", request)
        End Sub

        Public Sub Restore(ByVal file As String, ByVal dbid As String)
            Post(Of Object)("restore", New String() {file, dbid})
        End Sub

        Public Sub DatabaseSweep(ByVal id As String)
            Post(Of Object)("sweep", id)
        End Sub

        Public Sub DownloadUpdate()
            Post(Of Object)("downloadupdate")
        End Sub

        Public Sub DemoTask()
            Post(Of Object)("demotask")
        End Sub

        Public Sub DemoTaskCancel()
            Post(Of Object)("demotaskcancel")
        End Sub

        Public Sub CheckUpdate()
            Post(Of Object)("checkupdate")
        End Sub

        Public Function GetSettings() As ServerSettings
            Return Post(Of ServerSettings)("settings")
        End Function

        Public Function getBackupSettings() As ServerBackupSettings
            Return Post(Of ServerBackupSettings)("backupsettings")
        End Function

        Public Function setBackupSettings(ByVal settings As ServerBackupSettings) As ServerBackupSettings
            Return Post(Of ServerBackupSettings)("setbackupsettings", settings)
        End Function

        Public Function NewLicenseKey(ByVal code As String) As ServerLicense
            Return Post(Of ServerLicense)("newlicensekey", code)
        End Function

        Public Function RenewLicenseViaInternet() As GenericResponse
            Return Post(Of GenericResponse)("renewlicense")
        End Function

        ''' <summary>Stands in for the maker's update service: starts the installer as a process.</summary>
        Public Shared Sub RunUsingUpdateService(ByVal file As String, ByVal args As String)
            Process.Start(file, args)
        End Sub

        Friend Function Post(Of T)(ByVal method As String, Optional ByVal body As Object = Nothing) As T
            Return Send(Of T)(_url, method, body)
        End Function

        Private Shared Function Send(Of T)(ByVal url As String, ByVal method As String, ByVal body As Object) As T
            Dim request = WebRequest.Create(url.TrimEnd("/"c) & "/" & method)
            request.Proxy = Nothing
            request.Method = "POST"
            request.ContentType = "application/json"
            Using writer As New StreamWriter(request.GetRequestStream())
                writer.Write(JsonConvert.SerializeObject(body))
            End Using
            Try
                Using response = request.GetResponse(), reader As New StreamReader(response.GetResponseStream())
                    Return JsonConvert.DeserializeObject(Of T)(reader.ReadToEnd())
                End Using
            Catch ex As WebException When ex.Status = WebExceptionStatus.ProtocolError
                Dim answer = DirectCast(ex.Response, HttpWebResponse)
                Using reader As New StreamReader(answer.GetResponseStream())
                    Throw New WebServiceException(CInt(answer.StatusCode), reader.ReadToEnd())
                End Using
            End Try
        End Function
    End Class

    Public Class DatabaseClient
        Private ReadOnly _client As BackendClient

        Friend Sub New(ByVal client As BackendClient)
            _client = client
        End Sub

        Public Sub Attach(ByVal database As ServerDatabase)
            _client.Post(Of Object)("attach", database)
        End Sub

        Public Sub Detach(ByVal id As String)
            _client.Post(Of Object)("detach", id)
        End Sub

        Public Function Retrieve(ByVal id As String) As ServerDatabase
            Return _client.Post(Of ServerDatabase)("retrieve", id)
        End Function
    End Class
End Namespace
