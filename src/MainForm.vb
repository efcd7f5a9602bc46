' Runs the desktop window that manages a local backend service over HTTP: it lists the service's
' databases and licence, edits backup settings, and starts long service tasks such as restores,
' sweeps and update downloads. On first display it connects and, when that fails, offers to start
' the Windows service in an elevated copy of the program before trying once more.
' RefreshServerInfo is the one place that pulls server state into the bound lists, and most
' actions call it again after they change something. Long tasks go through goTask, which covers
' the form with a progress pane and polls the service until no task is running. A thread-pool loop
' can also poll each database's live counters, handing every change back to the UI thread.
Imports System.ComponentModel
Imports System.Threading
Imports BackendServiceClient

Public Class MainForm
    ''' <summary>
    ''' Overlay pane created in Load and kept sized to the whole form; goTask, startup and the
    ''' update check show it and hide it.
    ''' </summary>
    Dim _glasspane As ProgressPane = Nothing
    ''' <summary>
    ''' Set and cleared only on the UI thread by btnMonitor_Click; MonitorLoop reads it on a pool
    ''' thread to know when to stop.
    ''' </summary>
    Dim _monitoring As Boolean = False
    ''' <summary>
    ''' Incremented on each monitoring start, so a loop can tell whether it still belongs to the
    ''' current start.
    ''' </summary>
    Dim _monitorrun As Integer = 0
    ''' <summary>
    ''' Stops the client as the window closes; any failure, including when no client was ever
    ''' created, is swallowed so it cannot block the close.
    ''' </summary>
    Private Sub MainForm_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            _bc.Stop()
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Created once by the first RefreshServerInfo call and shared by every handler; its
    ''' DatabaseStatusChange event drives the row status updates.
    ''' </summary>
    Dim WithEvents _bc As BackendClient
    Dim _serverinfo As ServerInfo
    ''' <summary>
    ''' One list kept for the form's lifetime and edited in place, so the grid binding stays
    ''' attached and rows keep locally set values across refreshes.
    ''' </summary>
    Dim _databases As BindingList(Of DatabaseExt)

    ''' <summary>
    ''' Fetches server info, creates the client on the first call, then reconciles _databases with
    ''' the server's list by ID. For example, if the server reports IDs 1 and 2 and the list holds 2
    ''' and 3, then 1 is added, 2 is updated, and 3 is removed. Exceptions are not caught here, so
    ''' each caller decides how to report a failed connection.
    ''' </summary>
    Private Sub RefreshServerInfo()
        _serverinfo = BackendClient.ServerInfo("http://localhost:55503")

        If _bc Is Nothing Then
            lStatus.Text = "Connecting..."
            ' Pumps pending messages so the status label repaints before the blocking connect.
            Application.DoEvents()

            _bc = New BackendClient(_serverinfo, Me)
        End If

        lStatus.Text = "Init..."
        Application.DoEvents()

        If _databases Is Nothing Then _databases = New BindingList(Of DatabaseExt)

        Dim notfound As New Generic.List(Of ServerDatabase)
        Dim found As New Generic.Dictionary(Of ServerDatabase, DatabaseExt)

        Dim match As DatabaseExt = Nothing
        ' First pass sorts each server database into found (paired with its existing row) or
        ' notfound; matching compares IDs only.
        For Each db In _serverinfo.databases
            Dim MatchFound As Boolean = False
            For Each dbb In _databases
                If db.ID = dbb.ID Then
                    MatchFound = True
                    match = dbb
                End If
            Next
            If MatchFound Then
                found(db) = match
            Else
                notfound.Add(db)
            End If

        Next

        'Add the new ones
        For Each db In notfound
            Dim bdr = New DatabaseExt
            PropertyTransfer(db, bdr)
            _databases.Add(bdr)

        Next

        'Update those existing
        For Each h In found.Keys
            ' Status is saved and restored around the transfer so that the text set by
            ' status-change events survives the refresh.
            Dim status = found(h).Status
            PropertyTransfer(h, found(h))
            found(h).Status = status
        Next

        'Remove those not found
        For Each dbb In New Generic.List(Of DatabaseExt)(_databases)
            Dim origfound As Boolean = False
            For Each db In _serverinfo.databases
                If dbb.ID = db.ID Then
                    origfound = True
                End If
            Next
            If origfound = False Then
                _databases.Remove(dbb)
            End If
        Next

        ServerDatabaseBindingSource.DataSource = _databases
        ServerLicenseBindingSource.DataSource = _serverinfo.License



        ' Backup settings are reloaded on every refresh, which replaces any unsaved edits bound
        ' through bsBackupSettings.
        _backupsettings = _bc.getBackupSettings
        bsBackupSettings.DataSource = _backupsettings
        ' Mono's BindingSource drops the designer's DataMember "Locations", so the grid is bound to the list itself.
        LocationsBindingSource.DataSource = _backupsettings.Locations

        If _serverinfo.update_available Then
            ' Shows the update's date as day, short month name, year and 24-hour time below the
            ' heading, in bold orange; otherwise the label is regular navy.
            lblUpdateAvail.Text = String.Format("Update Available" & vbCrLf & "{0:dd MMM yyyy HH:mm}", _serverinfo.update_available_date)
            lblUpdateAvail.Font = New Font(lblUpdateAvail.Font, FontStyle.Bold)
            lblUpdateAvail.ForeColor = Color.DarkOrange
        Else
            lblUpdateAvail.Text = "No Update Available"
            lblUpdateAvail.Font = New Font(lblUpdateAvail.Font, FontStyle.Regular)
            lblUpdateAvail.ForeColor = Color.Navy
        End If
        ' The activate button is shown only for a retail licence and is enabled only while that
        ' licence is still a trial.
        btnActivateRetail.Visible = False
        If _serverinfo.License.IsRetailVersion Then
            btnActivateRetail.Visible = True
            If _serverinfo.License.IsTrial Then
                btnActivateRetail.Enabled = True
            Else
                btnActivateRetail.Enabled = False
            End If
        End If

        btnBuyNow.Enabled = True

        lStatus.Text = "Ready"
        Application.DoEvents()
    End Sub
    Private Sub ShowGlasspane()
        _glasspane.Visible = True
        ' Matching the form's size makes the pane cover every control, so clicks cannot reach the
        ' form while it is shown.
        _glasspane.Size = Me.Size

        _glasspane.BringToFront()
    End Sub
    Private Sub HideGlasspane()
        _glasspane.Visible = False
    End Sub

    Private Sub MainForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        _glasspane = New ProgressPane
        _glasspane.Left = 0
        _glasspane.Top = 0

        ' Added last so it sits above the designer controls, and shown straight away so the form
        ' is covered while Shown connects.
        Me.Controls.Add(_glasspane)

        Application.DoEvents()
        ShowGlasspane()
        _glasspane.SetBigStatus("SI Backend")
        _glasspane.SetStatus("Connecting...")

    End Sub

    Private Sub MainForm_Resize(sender As System.Object, e As System.EventArgs) Handles Me.Resize
        If _glasspane IsNot Nothing Then
            _glasspane.Size = Me.Size
        End If

    End Sub


    ''' <summary>
    ''' True when the current Windows identity is in the built-in Administrators role.
    ''' </summary>
    Friend Shared ReadOnly Property IsAdmin() As Boolean
        Get
            Dim Identity = System.Security.Principal.WindowsIdentity.GetCurrent()
            Dim Principal = New System.Security.Principal.WindowsPrincipal(Identity)
            Return Principal.IsInRole(System.Security.Principal.WindowsBuiltInRole.Administrator)
        End Get
    End Property

    ''' <summary>
    ''' Starts a second copy of this executable with args and blocks until it exits. Without admin
    ''' rights the "runas" verb raises the elevation prompt, and that verb works only with
    ''' UseShellExecute enabled. If the user declines the prompt, Process.Start throws, and the
    ''' caller's Catch reports it.
    ''' </summary>
    Friend Function ElevatedExecuteWithArgWait(ByVal args As String) As Boolean
        Dim OwnProcess As New System.Diagnostics.ProcessStartInfo

        OwnProcess.UseShellExecute = True
        OwnProcess.WorkingDirectory = Environment.CurrentDirectory

        OwnProcess.FileName = Application.ExecutablePath

        If Not IsAdmin Then
            OwnProcess.Verb = "runas"
        End If

        OwnProcess.Arguments = args

        Dim Process As System.Diagnostics.Process

        Process = System.Diagnostics.Process.Start(OwnProcess)
        Process.WaitForExit()

        Return False


    End Function
    ''' <summary>
    ''' Startup sequence: a first connection attempt whose errors are swallowed, a check of the
    ''' Windows service with an offer to start it, a second attempt that reports errors and closes
    ''' the form, and then the settings load, a resume of any running task, an update check, and
    ''' command-line handling.
    ''' </summary>
    Private Sub MainForm_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        'Try to connect to server
        lStatus.Text = "Connecting to backend service..."
        Application.DoEvents()
        Dim bconnected As Boolean = False

        Try
            RefreshServerInfo()
            bconnected = True
        Catch ex As Exception
            bconnected = False
        End Try

        lStatus.Text = "Testing windows service..."
        Application.DoEvents()
        If bconnected = False Then

            ' Reading Status on a service that is not installed throws InvalidOperationException,
            ' which the Catch below handles.
            Dim sc As New System.ServiceProcess.ServiceController()
            sc.ServiceName = "sibackend"
            Try
                If sc.Status <> ServiceProcess.ServiceControllerStatus.Running Then
                    If MsgBox("The backend windows service is not running." & vbCrLf & "Try to start it now?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Si") = MsgBoxResult.Yes Then
                        Try
                            ' Re-runs this program elevated with "/start_backend_service" and
                            ' waits for it to finish before the second connection attempt.
                            ElevatedExecuteWithArgWait("/start_backend_service")
                        Catch ex As Exception
                            msgboxerror(ex.Message)
                            Me.Close()
                            Exit Sub
                        End Try
                    End If
                End If
            Catch ex As InvalidOperationException
                ' The service is not installed, so no start is offered. The second attempt below
                ' reports the error.
            End Try
        End If

        ' Second attempt: the glass pane is hidden only when it succeeds, and every failure closes
        ' the window.
        Try
            RefreshServerInfo()
            HideGlasspane()
            lblVersionDate.Text = VersionInfo.BuildString
        Catch webex As System.Net.WebException
            ' A refused connection gets a plain message; any other web failure shows the
            ' exception's own text.
            If webex.Status = Net.WebExceptionStatus.ConnectFailure Then
                MsgBox("Could not connect to si backend service")
                Close()
            Else
                MsgBox(webex.Message)
                Close()
            End If
            Exit Sub

        Catch ex As Exception
            MsgBox(ex.Message)
            Close()
            Exit Sub
        End Try
        Try
            _serversetting = _bc.GetSettings
            lblDefaultDatabasePath.Text = _serversetting.DefaultDatabaseFolder
            ' Each link covers the whole label text and carries the folder path, which the
            ' LinkClicked handlers open.
            lblDefaultDatabasePath.Links.Add(0, lblDefaultDatabasePath.Text.Length, _serversetting.DefaultDatabaseFolder)
            lblAppDataFolder.Text = _serversetting.AppFolder
            lblAppDataFolder.Links.Add(0, lblAppDataFolder.Text.Length, _serversetting.AppFolder)

            ' Picks up a task the service was already running before this window opened.
            _server_taskbusy()


        Catch ex As Exception
            msgboxerror(ex.Message)
        End Try

        ' Update check failures are ignored so they do not stop startup; the refresh shows the new
        ' update state.
        Try
            _bc.CheckUpdate()
            RefreshServerInfo()
        Catch ex As Exception

        End Try

        btnDemoTask.Visible = False


        ' "/activate" opens the retail registration dialog once startup is done, for each time the
        ' argument appears.
        For Each Arg As String In My.Application.CommandLineArgs

            If Arg = "/activate" Then
                btnActivateRetail_Click(Nothing, Nothing)
            End If
        Next
    End Sub

    Private Sub btnNewCompany_Click(sender As System.Object, e As System.EventArgs) Handles btnNewCompany.Click
        Dim companyname As String = fNewCompanyName.Text
        If String.IsNullOrEmpty(companyname) Then
            MsgBox("Company Name Required")
            Exit Sub
        End If

        ' The name box is cleared only after the service reports no running task; if creating the
        ' database throws, goTask shows the error and the text stays.
        goTask("Create New Company Database",
               Sub() _bc.CreateDatabase(companyname),
               Sub()
                   fNewCompanyName.Text = ""
               End Sub,
               False,
               Nothing)

    End Sub

    ''' <summary>
    ''' With no work action, goTask only shows the pane and waits until the service's CurrentTask
    ''' becomes Nothing.
    ''' </summary>
    Private Sub _server_taskbusy()
        Dim taskbusy = _bc.CurrentTask
        If taskbusy Is Nothing Then Exit Sub

        goTask(taskbusy, Nothing, Nothing, False, Nothing)
    End Sub

    Private Sub btnDemoTask_Click(sender As Object, e As System.EventArgs) Handles btnDemoTask.Click
        'Demo task
        goTask("Demo Task", Sub() _bc.DemoTask, Nothing, True, Sub() _bc.DemoTaskCancel)
    End Sub


    ''' <summary>
    ''' Acts on the grid's current row, which a right-click selects first; a 402 status is shown as
    ''' a licence notice rather than an error.
    ''' </summary>
    Private Sub DetachDatabaseToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles DetachDatabaseToolStripMenuItem.Click
        Dim db = DirectCast(DataGridView1.CurrentRow.DataBoundItem, ServerDatabase)

        If db Is Nothing Then Exit Sub
        If Not ConfirmSerious("Are you sure?") Then Exit Sub

        Try
            _bc.DatabaseClient.Detach(db.ID)
            RefreshServerInfo()
        Catch webex As ServiceStack.ServiceClient.Web.WebServiceException
            If webex.StatusCode = 402 Then
                MsgBox(webex.Message, vbExclamation, "SI License")


            Else
                msgboxerror(webex.Message)
            End If
        Catch ex As Exception
            msgboxerror(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Attaches the chosen file under its lowercased file name, used for both name and description;
    ''' for example "D:\Data\Sales.FDB" becomes "sales". Cancelling the dialog leaves FileName
    ''' empty, which ends the handler.
    ''' </summary>
    Private Sub btnAttachDatabase_Click(sender As System.Object, e As System.EventArgs) Handles btnAttachDatabase.Click
        Dim fdialog As New OpenFileDialog
        fdialog.InitialDirectory = _serversetting.DefaultDatabaseFolder
        fdialog.Filter = "Database Files (*.fdb)|*.fdb|All files (*.*)|*.* "

        fdialog.ShowDialog(Me)

        Dim db As String = fdialog.FileName
        If String.IsNullOrEmpty(db) Then Exit Sub

        Dim dbname As String = IO.Path.GetFileNameWithoutExtension(db)

        dbname = dbname.ToLowerInvariant()

        Dim server As New ServerDatabase
        server.DatabasePath = db
        server.Description = dbname
        server.DatabaseName = dbname

        Try

            _bc.DatabaseClient.Attach(server)
            RefreshServerInfo()

        Catch webex As ServiceStack.ServiceClient.Web.WebServiceException
            ' 402 and 503 are shown as exclamation notices with their own titles; other statuses
            ' are shown as errors.
            If webex.StatusCode = 402 Then
                MsgBox(webex.Message, vbExclamation, "SI License")
            ElseIf webex.StatusCode = 503 Then
                MsgBox(webex.Message, vbExclamation, "SI")
            Else
                msgboxerror(webex.Message)

            End If

        Catch ex As Exception
            msgboxerror(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Raised by the client as a server task makes progress. When stp.current holds a name, every
    ''' row whose Description equals it gets the status text. A complete update triggers a full
    ''' refresh.
    ''' </summary>
    Private Sub _bc_DatabaseStatusChange(ByVal stp As ServerTaskProgress) Handles _bc.DatabaseStatusChange

        'stp.current = databasename
        Dim current As String = stp.current
        If String.IsNullOrEmpty(current) Then

            If stp.failure Then
                msgboxerror(stp.status)

                For Each db In _databases
                    If db.Description = current Then
                        db.Status = "Error:" & stp.status

                    End If
                Next

            End If

            'Just another update.
        Else
            For Each db In _databases
                If db.Description = current Then
                    db.Status = stp.status

                End If
            Next
        End If
        If stp.complete Then
            RefreshServerInfo()
        End If
    End Sub

    Private Sub btnDBUpgrade_Click(sender As System.Object, e As System.EventArgs) Handles btnDBUpgrade.Click
        Try
            ' Switches to TabPage1 before the upgrade starts.
            TabControl1.SelectedTab = TabPage1
            _bc.DatabasesUpgrade()

        Catch ex As Exception
            msgboxerror(ex)
        End Try
    End Sub

    Private Sub btnBackupAll_Click(sender As System.Object, e As System.EventArgs) Handles btnBackupAll.Click
        Try
            _bc.Backup()
        Catch ex As Exception
            msgboxerror(ex)
        End Try

    End Sub
    Dim _serversetting As ServerSettings
    Dim _backupsettings As ServerBackupSettings
    Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click
        Try
            ' The settings returned by the service replace the local copy and are bound again, so
            ' the form shows what was actually stored.
            _backupsettings = _bc.setBackupSettings(_backupsettings)
            bsBackupSettings.DataSource = _backupsettings
            ' Mono's BindingSource drops the designer's DataMember "Locations", so the grid is bound to the list itself.
            LocationsBindingSource.DataSource = _backupsettings.Locations

        Catch ex As Exception
            msgboxerror(ex)
        End Try
    End Sub

    Private Sub btnAddBackupLocation_Click(sender As System.Object, e As System.EventArgs) Handles btnAddBackupLocation.Click
        Dim fdialog As New FolderBrowserDialog
        fdialog.ShowDialog()

        Dim path As String = fdialog.SelectedPath
        If String.IsNullOrEmpty(path) Then Exit Sub

        Dim backupL As New ServerBackupLocation
        backupL.Path = path

        ' A colon marks a drive-letter path, the only kind whose drive type can be looked up; UNC
        ' paths skip this check.
        If backupL.Path.Contains(":") Then
            Dim di = My.Computer.FileSystem.GetDriveInfo(backupL.Path)

            If di.DriveType = IO.DriveType.Network Then
                msgboxerror("Can't use network drive! Due to a Windows restriction" & vbCrLf & _
                            "Use the UNC path eg. //myserver/backup instead. Browse to computer under network instead of the network drive")
                Exit Sub

            End If

        End If

        ' Saved at once through btnSave_Click, so a location added here is sent to the service
        ' straight away.
        _backupsettings.Locations.Add(backupL)

        btnSave_Click(Nothing, Nothing)
    End Sub

    Private Sub RemoveThisBackupLocationToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles RemoveThisBackupLocationToolStripMenuItem.Click
        Dim backupL = DirectCast(LocationsDataGridView.CurrentRow.DataBoundItem, ServerBackupLocation)

        If backupL Is Nothing Then Exit Sub
        If Not ConfirmSerious("Are you sure?") Then Exit Sub

        ' Removed through the binding source, so Mono's grid is told before the list is swapped for a shorter one.
        LocationsBindingSource.Remove(backupL)
        btnSave_Click(Nothing, Nothing)

    End Sub


    ''' <summary>
    ''' A right-click on a cell makes that cell current before the menu opens, so the menu handlers
    ''' act on the row that was clicked.
    ''' </summary>
    Private Sub LocationsDataGridView_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles LocationsDataGridView.MouseDown
        Dim dg As DataGridView = DirectCast(sender, DataGridView)
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim hti As DataGridView.HitTestInfo = dg.HitTest(e.X, e.Y)
            If hti.Type = DataGridViewHitTestType.Cell Then
                dg.CurrentCell = dg(hti.ColumnIndex, hti.RowIndex)
                ContextMenu_BackupLocations.Show(dg, e.X, e.Y)
            End If
        End If


    End Sub
    Private Sub DataGridView1_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        Dim dg As DataGridView = DirectCast(sender, DataGridView)
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim hti As DataGridView.HitTestInfo = dg.HitTest(e.X, e.Y)
            If hti.Type = DataGridViewHitTestType.Cell Then
                dg.CurrentCell = dg(hti.ColumnIndex, hti.RowIndex)
                ContextMenuStrip1.Show(dg, e.X, e.Y)
            End If
        End If
    End Sub
    ''' <summary>
    ''' dbid is Nothing from the toolbar button and the selected row's ID from the context menu;
    ''' both are passed unchanged to the service's Restore call.
    ''' </summary>
    Private Sub _restorebackup(ByVal dbid As String)
        Dim filedialog As New OpenFileDialog
        filedialog.InitialDirectory = _serversetting.DefaultDatabaseFolder
        filedialog.Filter = "Backup Files (*.bkp.7z;*.bkp)|*.bkp.7z;*.bkp|All files (*.*)|*.* "
        filedialog.ShowDialog(Me)
        Dim file = filedialog.FileName
        If String.IsNullOrEmpty(file) Then Exit Sub

        goTask("Restore Backup", Sub() _bc.Restore(file, dbid), Nothing, False, Nothing)


    End Sub

    Private Sub btnRestoreBackup_Click(sender As System.Object, e As System.EventArgs) Handles btnRestoreBackup.Click
        _restorebackup(Nothing)
    End Sub



    Private Sub btnRenew_Click(sender As System.Object, e As System.EventArgs) Handles btnRenew.Click
        Dim f As New LicenseRenewForm
        ' The dialog receives the shared client and the licence request code; the refresh
        ' afterwards shows any licence change.
        f._bc = _bc
        f._requestcode = _serverinfo.License.LicenseRequestCode
        f.ShowDialog()
        Try
            RefreshServerInfo()
        Catch ex As Exception
            msgboxerror(ex)
        End Try
    End Sub

    Private Sub btnDownloadUpdate_Click(sender As System.Object, e As System.EventArgs) Handles btnDownloadUpdate.Click
        ' Retail licences are refused here; when no update is detected, the user must confirm a
        ' forced download.
        If _serverinfo.License.IsRetailVersion Then
            MsgBox("Retail version does not include program updates." & vbCrLf & _
                   "Contact Example Software (www.examplesoftware.example) to arrange for a program update", vbExclamation, "SI")
            Exit Sub
        End If

        If Not _serverinfo.update_available Then
            If Not ConfirmSerious("No new update detected. Are you sure you want to force an update?") Then Exit Sub
        End If

        goTask("Download Update",
               Sub() _bc.DownloadUpdate(),
               Sub()
                   ' After the download, the form closes and the update service runs the installer
                   ' from the server's file folder with passive, silent arguments.
                   Me.Close()
                   BackendClient.RunUsingUpdateService(String.Format("{0}\siBackend_Update.exe", _serversetting.FileFolder), "/passive /run /silent")

               End Sub,
               False,
               Nothing)

    End Sub

    Private Sub lblDefaultDatabasePath_LinkClicked(sender As Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblDefaultDatabasePath.LinkClicked
        Process.Start(e.Link.LinkData)
    End Sub

    ''' <summary>
    ''' Runs a check on demand behind the pane and reports the latest update date beside the
    ''' installed build date; Finally hides the pane even when the check fails.
    ''' </summary>
    Private Sub lblUpdateAvail_Click(sender As System.Object, e As System.EventArgs) Handles lblUpdateAvail.Click
        Try
            ShowGlasspane()
            _glasspane.SetStatus("Checking for new update")
            _glasspane.SetBigStatus("Checking for new update")
            _bc.CheckUpdate()
            RefreshServerInfo()

            Dim latestinfo As String
            If _serverinfo.update_available Then
                latestinfo = "Update Available"
            Else
                latestinfo = "You have the latest version"
            End If

            latestinfo &= vbCrLf & String.Format("The latest update available is {0:dd MMM yyyy HH:mm}", _serverinfo.update_available_date)
            latestinfo &= vbCrLf & String.Format("Installed version {0:dd MMM yyyy HH:mm}", VersionInfo.BuildDate)
            MsgBox(latestinfo, MsgBoxStyle.Information, "Si Backend")
        Catch ex As Exception
            msgboxerror(ex)
        Finally
            HideGlasspane()
        End Try
    End Sub

    Private Sub lblAppDataFolder_LinkClicked(sender As Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblAppDataFolder.LinkClicked
        Process.Start(e.Link.LinkData)
    End Sub


    ''' <summary>
    ''' Runs on a thread-pool thread. About every two seconds it fetches each database from the
    ''' service and copies its transaction backlog and active user count into the row. Errors inside
    ''' a pass are swallowed, so the loop keeps polling until monitoring is turned off.
    ''' </summary>
    Private Sub MonitorLoop()
        ' A loop whose monitoring was stopped and started again within its sleep ends: the new
        ' start has another number. The newer loop clears the values when it stops.
        Dim run = _monitorrun
        While _monitoring AndAlso run = _monitorrun
            Try
                If _databases IsNot Nothing Then

                    ' The list is copied, and each row set, on the UI thread, where the grid and
                    ' refreshes use them.
                    For Each db In DirectCast(Me.Invoke(Function() New Generic.List(Of DatabaseExt)(_databases)), Generic.List(Of DatabaseExt))
                        Dim serdb = _bc.DatabaseClient.Retrieve(db.ID)
                        Me.Invoke(Sub()
                                      db.TransactionBacklog = serdb.TransactionBacklog
                                      db.ActiveUsers = serdb.ActiveUsers
                                  End Sub)

                    Next
                End If
            Catch ex As Exception

            End Try
            ' Polling interval. A stop takes effect only when this sleep ends and the While
            ' condition is checked again.
            Thread.Sleep(2000)

        End While
        ' For example, start (run 1), stop, then start (run 2) within one sleep: loop 1 wakes,
        ' sees 1 ≠ 2 and leaves without clearing, so loop 2's values stay in place.
        If run <> _monitorrun Then Exit Sub
        Try
            Me.Invoke(Sub()
                          For Each db In _databases
                              db.TransactionBacklog = Nothing
                              db.ActiveUsers = Nothing
                          Next
                      End Sub)
        Catch ex As Exception
            'Control may no longer be valid
        End Try


    End Sub
    ''' <summary>
    ''' Toggles monitoring; each start queues a new loop, and a stop only clears the flag so that
    ''' the running loop exits on its next check.
    ''' </summary>
    Private Sub btnMonitor_Click(sender As System.Object, e As System.EventArgs) Handles btnMonitor.Click
        If Not _monitoring Then
            _monitoring = True
            _monitorrun += 1
            ThreadPool.QueueUserWorkItem(AddressOf MonitorLoop)
        Else
            _monitoring = False
        End If
        If _monitoring Then
            btnMonitor.Text = "Stop Monitoring"
        Else
            btnMonitor.Text = "Start Monitoring"
        End If


    End Sub

    ''' <summary>
    ''' Handling the event and cancelling keeps the grid's default error dialog from appearing for
    ''' values it cannot show.
    ''' </summary>
    Private Sub DataGridView1_DataError(sender As Object, e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles DataGridView1.DataError
        e.Cancel = True
    End Sub

    Private Sub DatabaseMaintenanceSweepToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles DatabaseMaintenanceSweepToolStripMenuItem.Click
        Dim db = DirectCast(DataGridView1.CurrentRow.DataBoundItem, ServerDatabase)

        If db Is Nothing Then Exit Sub
        If Not ConfirmSerious("Are you sure?") Then Exit Sub
        Try

            ' The sweep runs behind the progress pane until the service reports no running task.
            goTask(String.Format("Database Sweep:{0}", db.Description), Sub() _bc.DatabaseSweep(db.ID), Nothing, False, Nothing)

        Catch ex As Exception
            msgboxerror(ex)
        End Try
    End Sub

    Private Sub RestoreBackupToThisDatabaseToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles RestoreBackupToThisDatabaseToolStripMenuItem.Click
        Dim db = DirectCast(DataGridView1.CurrentRow.DataBoundItem, ServerDatabase)

        If db Is Nothing Then Exit Sub
        _restorebackup(db.ID)
    End Sub

    Private Sub btnActivateRetail_Click(sender As System.Object, e As System.EventArgs) Handles btnActivateRetail.Click
        Dim f As New RetailRegisterForm
        f._bc = _bc
        f.ShowDialog()
        ' The registration form is disposed once its modal dialog returns, and the refresh shows
        ' whether activation changed the licence.
        f.Dispose()

        Try
            RefreshServerInfo()
        Catch ex As Exception
            msgboxerror(ex)
        End Try

    End Sub

    Private Sub btnBuyNow_Click(sender As Object, e As EventArgs) Handles btnBuyNow.Click
        ' Opens the purchase page in the default browser, passing this installation's licence
        ' request code in the query string.
        Process.Start(String.Format("http://www.examplesoftware.example/buy.aspx?requestcode={0}", _serverinfo.License.LicenseRequestCode))

    End Sub

    Private Sub BackupThisDatabaseWithoutDocumentsImagesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BackupThisDatabaseWithoutDocumentsImagesToolStripMenuItem.Click
        Dim db = DirectCast(DataGridView1.CurrentRow.DataBoundItem, ServerDatabase)
        If db Is Nothing Then Exit Sub

        Dim bor As New BackupOneRequest()
        bor.Database = db
        ' Backs up the selected database to the default backup location, then opens that folder
        ' once the task ends.
        bor.BackupLocation = _backupsettings.DefaultBackupLocation

        goTask("Backup One", Sub() _bc.BackupOne(bor), Sub() Process.Start(bor.BackupLocation.Path), False, Nothing)

    End Sub

    Private Sub btnAddBackupLocationCustom_Click(sender As Object, e As EventArgs) Handles btnAddBackupLocationCustom.Click
        ' Typed paths skip the network-drive check made for browsed folders and are saved at once.
        Dim path As String = InputBox("Enter backup path" & vbCrLf & "Usually a UNC path like \\Server\Folder", "Si+ Backend")
        If String.IsNullOrEmpty(path) Then Exit Sub
        Dim backupL As New ServerBackupLocation
        backupL.Path = path
        _backupsettings.Locations.Add(backupL)

        btnSave_Click(Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' Shows the pane titled with the task's name, calls work (which asks the service to start the
    ''' task) and keeps the window responsive until the service reports no running task. The pane's
    ''' status follows the task's progress, and its Cancel, shown for a cancellable task, calls
    ''' cancelaction. oncomplete runs after the pane is hidden; an error in work skips it.
    ''' </summary>
    Private Sub goTask(ByVal name As String, ByVal work As Action, ByVal oncomplete As Action, ByVal cancellable As Boolean, ByVal cancelaction As Action)
        ' Routes every progress event to the pane's status line while this task runs.
        Dim showprogress As BackendClient.DatabaseStatusChangeEventHandler = Sub(stp) _glasspane.SetStatus(stp.status)
        ShowGlasspane()
        _glasspane.SetBigStatus(name)
        _glasspane.SetStatus("")
        _glasspane.SetCancel(If(cancellable, cancelaction, Nothing))
        ' Added here and removed in Finally, so handlers do not pile up across calls and progress
        ' stops reaching the pane once the task is over.
        AddHandler _bc.DatabaseStatusChange, showprogress
        Try
            If work IsNot Nothing Then work()
            While _bc.CurrentTask IsNot Nothing
                ' Pumping messages keeps the form repainting and lets status events and the pane's
                ' Cancel click run while this loop polls every 100 ms.
                Application.DoEvents()
                Thread.Sleep(100)
            End While
        Catch ex As Exception
            HideGlasspane()
            msgboxerror(ex)
            Return
        Finally
            RemoveHandler _bc.DatabaseStatusChange, showprogress
        End Try
        HideGlasspane()
        If oncomplete IsNot Nothing Then oncomplete()
    End Sub
End Class
