' Stand-in for the maker's backend Windows service: a console program that answers the client
' library over HTTP at localhost:55503. Its state lies in a data folder (the first argument, else
' <local application data>/sibackend): state.json, databases/, files/, updates/ and service.pid.
Imports System.Net
Imports System.Threading
Imports Newtonsoft.Json
Imports ServiceStack.ServiceClient.Web

Module Program
    Private ReadOnly Gate As New Object
    Private _data As String
    Private _taskName As String
    Private _cancel As Boolean
    Private ReadOnly _history As New List(Of ServerTaskProgress)
    Private _updateAvailable As Boolean
    Private _updateDate As Date

    Private ReadOnly Property StateFile As String
        Get
            Return Path.Combine(_data, "state.json")
        End Get
    End Property

    Private ReadOnly Property DatabaseFolder As String
        Get
            Return Path.Combine(_data, "databases")
        End Get
    End Property

    Private ReadOnly Property FileFolder As String
        Get
            Return Path.Combine(_data, "files")
        End Get
    End Property

    Private ReadOnly Property UpdateFile As String
        Get
            Return Path.Combine(_data, "updates", "siBackend_Update.exe")
        End Get
    End Property

    Sub Main(ByVal args As String())
        _data = If(args.Length > 0, args(0), Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "sibackend"))
        For Each folder In {DatabaseFolder, FileFolder, Path.GetDirectoryName(UpdateFile)}
            Directory.CreateDirectory(folder)
        Next
        If Not File.Exists(StateFile) Then Save(NewState())

        Dim listener As New HttpListener
        listener.Prefixes.Add("http://localhost:55503/")
        listener.Start()
        File.WriteAllText(Path.Combine(_data, "service.pid"), Process.GetCurrentProcess().Id.ToString())
        Console.WriteLine("sibackend stand-in listening on http://localhost:55503/, data in " & _data)
        While True
            Dim context = listener.GetContext()
            ThreadPool.QueueUserWorkItem(Sub() Answer(context))
        End While
    End Sub

    Private Function NewState() As ServiceState
        Dim state As New ServiceState
        state.BackupSettings = New ServerBackupSettings With {.backuptime1_local = Date.Today.AddHours(12), .backuptime2_local = Date.Today.AddHours(22), .backups2keep = 5}
        Dim code = BitConverter.ToString(System.Security.Cryptography.MD5.Create().ComputeHash(Text.Encoding.UTF8.GetBytes(Environment.MachineName)), 0, 4)
        state.License = New ServerLicense With {.IsTrial = True, .VariantStr = "Trial", .Computers = 1, .Companies = 1, .Expires = Date.Today.AddDays(30), .LicenseRequestCode = code.Replace("-", "")}
        Return state
    End Function

    ''' <summary>Reads the state file; the licence is valid until its Expires date.</summary>
    Private Function Load() As ServiceState
        SyncLock Gate
            Dim state = JsonConvert.DeserializeObject(Of ServiceState)(File.ReadAllText(StateFile))
            state.License.Valid = Date.Now < state.License.Expires
            state.License.Status = If(state.License.Valid, If(state.License.IsTrial, "Trial", "Licensed"), "Expired")
            Return state
        End SyncLock
    End Function

    Private Sub Save(ByVal state As ServiceState)
        SyncLock Gate
            File.WriteAllText(StateFile, JsonConvert.SerializeObject(state, Formatting.Indented))
        End SyncLock
    End Sub

    Private Sub Answer(ByVal context As HttpListenerContext)
        Dim status = 200
        Dim reply As String
        Try
            Dim body As String
            Using reader As New StreamReader(context.Request.InputStream)
                body = reader.ReadToEnd()
            End Using
            SyncLock Gate
                reply = JsonConvert.SerializeObject(Handle(context.Request.Url.AbsolutePath.Trim("/"c), body))
            End SyncLock
        Catch ex As WebServiceException
            status = ex.StatusCode
            reply = ex.Message
        Catch ex As Exception
            status = 500
            reply = ex.Message
        End Try
        context.Response.StatusCode = status
        Dim bytes = Text.Encoding.UTF8.GetBytes(reply)
        context.Response.OutputStream.Write(bytes, 0, bytes.Length)
        context.Response.Close()
    End Sub

    ''' <summary>Answers one call; the state file is read only by the calls that use it.</summary>
    Private Function Handle(ByVal method As String, ByVal body As String) As Object
        Select Case method
            Case "serverinfo"
                Dim state = Load()
                Return New ServerInfo With {.databases = state.Databases, .License = state.License, .update_available = _updateAvailable, .update_available_date = _updateDate}
            Case "task"
                Dim since = JsonConvert.DeserializeObject(Of Integer?)(body)
                Return New ServerTaskState With {.Name = _taskName, .Version = _history.Count, .Progress = _history.Skip(If(since, _history.Count)).ToList()}
            Case "settings"
                Return New ServerSettings With {.DefaultDatabaseFolder = DatabaseFolder, .AppFolder = _data, .FileFolder = FileFolder}
            Case "backupsettings"
                Return BackupSettings(Load())
            Case "setbackupsettings"
                Dim state = Load()
                state.BackupSettings = JsonConvert.DeserializeObject(Of ServerBackupSettings)(body)
                Save(state)
                Return BackupSettings(state)
            Case "retrieve"
                Return Database(Load(), JsonConvert.DeserializeObject(Of String)(body))
            Case "checkupdate"
                _updateAvailable = File.Exists(UpdateFile) AndAlso File.GetLastWriteTime(UpdateFile) > File.GetLastWriteTime(Reflection.Assembly.GetExecutingAssembly().Location)
                _updateDate = If(File.Exists(UpdateFile), File.GetLastWriteTime(UpdateFile), Date.MinValue)
            Case "newlicensekey"
                Return New ServerLicense With {.Status = "The licence server refused the code: this stand-in issues no licences"}
            Case "renewlicense"
                Return New GenericResponse With {.Response = "The licence server could not renew the licence: this stand-in issues no licences"}
            Case "demotaskcancel"
                _cancel = True
            Case "createdatabase", "attach", "detach"
                Dim state = Load()
                If Not state.License.Valid Then Throw New WebServiceException(402, "The licence is not valid: " & state.License.Status)
                Return Registration(method, body, state)
            Case Else
                StartTask(method, body)
        End Select
        Return Nothing
    End Function

    Private Function Registration(ByVal method As String, ByVal body As String, ByVal state As ServiceState) As Object
        Select Case method
            Case "createdatabase"
                Dim name = JsonConvert.DeserializeObject(Of String)(body)
                StartTask("Create New Company Database", Sub() Register(name, Path.Combine(DatabaseFolder, name & ".fdb"), Nothing))
            Case "attach"
                RefuseWhileBusy()
                Dim db = JsonConvert.DeserializeObject(Of ServerDatabase)(body)
                db.ID = Guid.NewGuid().ToString()
                state.Databases.Add(db)
            Case "detach"
                state.Databases.Remove(Database(state, JsonConvert.DeserializeObject(Of String)(body)))
        End Select
        Save(state)
        Return Nothing
    End Function

    Private Sub StartTask(ByVal method As String, ByVal body As String)
        Select Case method
            Case "upgrade"
                StartTask("Database Upgrade", AddressOf Upgrade)
            Case "backup"
                StartTask("Backup All", Sub() Backup(Nothing, Nothing))
            Case "backupone"
                Dim request = JsonConvert.DeserializeObject(Of BackupOneRequest)(body)
                StartTask("Backup One", Sub() Backup(request.Database.ID, request.BackupLocation))
            Case "restore"
                Dim args = JsonConvert.DeserializeObject(Of String())(body)
                StartTask("Restore Backup", Sub() Restore(args(0), args(1)))
            Case "sweep"
                Dim id = JsonConvert.DeserializeObject(Of String)(body)
                StartTask("Database Sweep", Sub() Sweep(id))
            Case "downloadupdate"
                StartTask("Download Update", AddressOf DownloadUpdate)
            Case "demotask"
                StartTask("Demo Task", AddressOf DemoTask)
            Case Else
                Throw New WebServiceException(404, "Unknown call " & method)
        End Select
    End Sub

    ''' <summary>Runs one task at a time on a background thread; its progress goes to the history.</summary>
    Private Sub StartTask(ByVal name As String, ByVal work As Action)
        RefuseWhileBusy()
        _taskName = name
        _cancel = False
        Report(Nothing, name & " started")
        ThreadPool.QueueUserWorkItem(
            Sub()
                Try
                    work()
                    Report(Nothing, name & " complete", False, True)
                Catch ex As Exception
                    Report(Nothing, name & " failed: " & ex.Message, True, True)
                End Try
            End Sub)
    End Sub

    ''' <summary>A task or an attach asked for while a task runs is answered 503.</summary>
    Private Sub RefuseWhileBusy()
        If _taskName IsNot Nothing Then Throw New WebServiceException(503, "Busy with " & _taskName & ", try again later")
    End Sub

    Private Sub Report(ByVal current As String, ByVal status As String, Optional ByVal failure As Boolean = False, Optional ByVal complete As Boolean = False)
        SyncLock Gate
            _history.Add(New ServerTaskProgress With {.current = current, .status = status, .failure = failure, .complete = complete})
            If complete Then _taskName = Nothing
        End SyncLock
    End Sub

    ''' <summary>Loads the state, changes it and saves it, all under the lock.</summary>
    Private Sub Change(ByVal action As Action(Of ServiceState))
        SyncLock Gate
            Dim state = Load()
            action(state)
            Save(state)
        End SyncLock
    End Sub

    Private Function Database(ByVal state As ServiceState, ByVal id As String) As ServerDatabase
        Dim db = state.Databases.FirstOrDefault(Function(d) d.ID = id)
        If db Is Nothing Then Throw New WebServiceException(404, "No database with ID " & id)
        Return db
    End Function

    Private Function BackupSettings(ByVal state As ServiceState) As ServerBackupSettings
        state.BackupSettings.DefaultBackupLocation = New ServerBackupLocation With {.Path = DatabaseFolder}
        Return state.BackupSettings
    End Function

    Private Sub Register(ByVal name As String, ByVal file As String, ByVal source As String)
        If IO.File.Exists(file) Then Throw New IOException("The database file " & file & " exists already")
        Report(name, "Creating " & file)
        If source Is Nothing Then IO.File.WriteAllBytes(file, New Byte() {}) Else IO.File.Copy(source, file)
        Change(Sub(state) state.Databases.Add(New ServerDatabase With {.ID = Guid.NewGuid().ToString(), .DatabaseName = name, .Description = name, .DatabasePath = file}))
        Report(name, "Created")
    End Sub

    Private Sub Upgrade()
        For Each db In Load().Databases
            Report(db.Description, "Upgrading")
            Change(Sub(state) Database(state, db.ID).Status = "Up to date")
            Report(db.Description, "Upgraded")
        Next
    End Sub

    Private Sub Sweep(ByVal id As String)
        Dim db = Database(Load(), id)
        Report(db.Description, "Sweeping " & db.DatabasePath)
        Change(Sub(state) Database(state, id).TransactionBacklog = 0)
        Report(db.Description, "Sweep complete")
    End Sub

    ''' <summary>Copies the database files (all, or the one with that ID) into the locations
    ''' (every location of the settings and the default one, or the one given) as
    ''' name_timestamp.bkp, and keeps the newest backups2keep there (one where NewestOnly).</summary>
    Private Sub Backup(ByVal id As String, ByVal location As ServerBackupLocation)
        Dim state = Load()
        Dim settings = BackupSettings(state)
        Dim locations = If(location Is Nothing, settings.Locations.Concat({settings.DefaultBackupLocation}).ToList(), New List(Of ServerBackupLocation) From {location})
        For Each db In state.Databases.Where(Function(d) id Is Nothing OrElse d.ID = id)
            For Each target In locations
                Report(db.Description, "Backing up to " & target.Path)
                Directory.CreateDirectory(target.Path)
                File.Copy(db.DatabasePath, Path.Combine(target.Path, String.Format("{0}_{1:yyyyMMddHHmmssfff}.bkp", db.DatabaseName, Date.Now)))
                Dim older = Directory.GetFiles(target.Path, db.DatabaseName & "_*.bkp").OrderByDescending(Function(f) f).Skip(If(target.NewestOnly, 1, Math.Max(1, settings.backups2keep)))
                For Each old In older
                    File.Delete(old)
                Next
            Next
            Report(db.Description, "Backup complete")
        Next
        Change(Sub(s) s.BackupSettings.lastbackup = Date.Now)
    End Sub

    ''' <summary>Copies the backup over the database with that ID, or, with none, into a new
    ''' database named from the backup's file name.</summary>
    Private Sub Restore(ByVal file As String, ByVal id As String)
        If id Is Nothing Then
            Dim name = Path.GetFileName(file).Split("."c)(0)
            Register(name, Path.Combine(DatabaseFolder, name & ".fdb"), file)
        Else
            Dim db = Database(Load(), id)
            Report(db.Description, "Restoring " & file)
            IO.File.Copy(file, db.DatabasePath, True)
            Report(db.Description, "Restored")
        End If
    End Sub

    Private Sub DownloadUpdate()
        If Not File.Exists(UpdateFile) Then Throw New FileNotFoundException("No update in " & Path.GetDirectoryName(UpdateFile))
        Report(Nothing, "Downloading " & UpdateFile)
        File.Copy(UpdateFile, Path.Combine(FileFolder, Path.GetFileName(UpdateFile)), True)
    End Sub

    Private Sub DemoTask()
        For i = 1 To 10
            If _cancel Then
                Report(Nothing, "Cancelled")
                Return
            End If
            Report(Nothing, String.Format("Demo step {0} of 10", i))
            Thread.Sleep(1000)
        Next
    End Sub
End Module

''' <summary>The service's state file.</summary>
Public Class ServiceState
    Public Property Databases As New List(Of ServerDatabase)
    Public Property BackupSettings As ServerBackupSettings
    Public Property License As ServerLicense
End Class
