Imports Newtonsoft.Json.Linq

''' <summary>
''' One test for each job of the program, started as a user starts it, against the service
''' stand-in.
''' </summary>
Public Class JobTests

    ''' <summary>
    ''' Opens the form on one added database and checks what it shows once loaded. Harness.Open
    ''' returns only after the status reads Ready and the progress pane is hidden, and the pane's
    ''' labels keep the last text they were given.
    ''' </summary>
    <Fact>
    Public Sub Job01_StartAndConnect()
        Harness.Run(Sub(h)
                        h.AddDatabase("acme")
                        h.Open()
                        ' The pane is hidden by now, but its labels still hold the connecting step
                        ' shown during start-up, so this checks that the step was shown at all.
                        Assert.Equal("SI Backend: Connecting...", h.Pane.lblBigStatus.Text & ": " & h.Pane.lblStatus.Text)
                        Assert.Equal("acme", h.Row("acme").Description)
                        Assert.Equal("Trial", h.Form.StatusLabel1.Text)
                        Assert.Equal("5", h.Form.Backups2keepTextBox.Text)
                        Assert.Equal(Path.Combine(h.Data, "databases"), h.Form.lblDefaultDatabasePath.Text)
                        Assert.Equal(h.Data, h.Form.lblAppDataFolder.Text)
                        Assert.Equal(VersionInfo.BuildString, h.Form.lblVersionDate.Text)
                        Assert.Equal("No Update Available", h.Form.lblUpdateAvail.Text)
                        Assert.Equal("Ready", h.Form.lStatus.Text)
                    End Sub)
    End Sub

    ''' <summary>
    ''' Runs with startService:=False, so no service process or pid file exists when the form
    ''' starts.
    ''' </summary>
    <Fact>
    Public Sub Job02_ServiceNotRunning()
        Harness.Run(Sub(h)
                        ' Answers are queued before the form opens because Tick only answers the
                        ' topmost modal dialog when the head of the queue fits it. Here No goes to
                        ' the offer to start the service and OK to the failure box that follows.
                        ' If the dialogs came in another order, the head would never fit and
                        ' WaitFor would time out.
                        h.Answer(DialogResult.No)
                        h.Answer(DialogResult.OK)
                        ' ready:=False because the form disposes itself after the failure, so it
                        ' never reaches Ready.
                        h.Open(ready:=False)
                        h.WaitFor(Function() h.Form.IsDisposed)
                        Assert.Equal({"The backend windows service is not running." & vbCrLf & "Try to start it now?", "Could not connect to si backend service"}, h.Seen)

                        ' A service that is not installed (its program is missing): no start is offered, the failure is shown.
                        Dim program = Path.Combine(Harness.Bin, "SiBackendService.exe")
                        ' With the service program renamed away, only one answer is queued. If the
                        ' start offer still appeared, it would take that OK and the last seen text
                        ' would differ.
                        File.Move(program, program & ".off")
                        Try
                            h.Answer(DialogResult.OK)
                            h.Open(ready:=False)
                            h.WaitFor(Function() h.Form.IsDisposed)
                        Finally
                            ' The program is put back in Finally so that later steps and later
                            ' tests can still start the service from Bin.
                            File.Move(program & ".off", program)
                        End Try
                        Assert.Equal("Could not connect to si backend service", h.Seen.Last())

                        ' Runs the built program as its own process. Launch notes the X windows
                        ' that already exist, so Windows only matches windows that appear after
                        ' this call.
                        Dim ui = h.Launch("")
                        h.WaitFor(Function() h.Windows("^Yes$").Any())
                        ' Return goes to whichever window has the keyboard focus. The test expects
                        ' it to accept the start offer, since it next waits for the service and
                        ' the program's licence window.
                        Process.Start("xdotool", "key Return").WaitForExit()
                        h.WaitFor(Function() h.ServiceRunning AndAlso h.Windows("^Trial$").Any())
                        ' The launched program keeps running, so it is killed here.
                        ' Harness.Dispose then stops the service it started.
                        ui.Kill()
                    End Sub, startService:=False)
    End Sub

    ''' <summary>
    ''' Records the pid of the service Harness started, then runs the program with
    ''' /start_backend_service, which is expected to exit by itself within 60 seconds.
    ''' </summary>
    <Fact>
    Public Sub Job03_RestartService()
        Harness.Run(Sub(h)
                        Dim before = h.ServicePid
                        Dim ui = h.Launch("/start_backend_service")
                        Assert.True(ui.WaitForExit(60000))
                        Assert.True(h.ServiceRunning)
                        ' A different pid and no process left under the old one show that the
                        ' service was stopped and started again, not left running.
                        Assert.NotEqual(before, h.ServicePid)
                        Assert.DoesNotContain(Process.GetProcesses(), Function(p) p.Id = before)
                    End Sub)
    End Sub

    ''' <summary>
    ''' The OK answer is queued before the click because PerformClick does not return while the
    ''' message box is open. The 50 ms timer keeps ticking inside the box's modal loop, answers it,
    ''' and only then does the click return.
    ''' </summary>
    <Fact>
    Public Sub Job04_CreateCompany()
        Harness.Run(Sub(h)
                        h.Open()
                        h.Answer(DialogResult.OK)
                        h.Form.btnNewCompany.PerformClick()
                        ' Seen holds exactly one entry, so the empty name raised only the one box
                        ' and created no database file.
                        Assert.Equal({"Company Name Required"}, h.Seen)
                        Assert.Empty(Directory.GetFiles(Path.Combine(h.Data, "databases")))

                        h.Form.fNewCompanyName.Text = "newco"
                        h.Form.btnNewCompany.PerformClick()
                        ' The new row appears once the create task ends, and the pane's title
                        ' still names that task.
                        h.WaitFor(Function() h.Row("newco") IsNot Nothing)
                        Assert.Equal("Create New Company Database", h.Pane.lblBigStatus.Text)
                        Assert.Equal("", h.Form.fNewCompanyName.Text)
                        Assert.True(File.Exists(Path.Combine(h.Data, "databases", "newco.fdb")))
                    End Sub)
    End Sub

    ''' <summary>
    ''' Pick(Nothing) cancels the file dialog, and the assertion checks that cancelling attaches
    ''' nothing.
    ''' </summary>
    <Fact>
    Public Sub Job05_AttachDatabase()
        Harness.Run(Sub(h)
                        Dim file = Path.Combine(h.Home, "Acme.FDB")
                        IO.File.WriteAllText(file, "")
                        h.Open()
                        h.Pick(Nothing)
                        h.Form.btnAttachDatabase.PerformClick()
                        Assert.Empty(h.Rows)

                        h.Pick(file)
                        ' The file on disk is named Acme.FDB, but the row is looked up as acme, so
                        ' the test expects the row's name to be the file name in lower case
                        ' without its extension.
                        h.Form.btnAttachDatabase.PerformClick()
                        h.WaitFor(Function() h.Row("acme") IsNot Nothing)
                        Assert.Equal(file, h.Row("acme").DatabasePath)
                        Assert.Equal("acme", h.Row("acme").Description)

                        ' With the service stopped, two answers are queued in the order the
                        ' dialogs appear: the file dialog, then the error box. The error text is
                        ' expected to carry the WebExceptionStatus name ConnectFailure.
                        h.StopService()
                        h.Pick(file)
                        h.Answer(DialogResult.OK)
                        h.Form.btnAttachDatabase.PerformClick()
                        Assert.Contains("ConnectFailure", h.Seen.Last())
                    End Sub)
    End Sub

    <Fact>
    Public Sub Job06_DetachDatabase()
        Harness.Run(Sub(h)
                        Dim file = h.AddDatabase("acme")
                        h.Open()
                        ' No to the confirmation must leave the row in place. RowMenu makes the
                        ' row current first, because the menu item acts on the current row.
                        h.Answer(DialogResult.No)
                        h.RowMenu("acme", h.Form.DetachDatabaseToolStripMenuItem)
                        Assert.NotNull(h.Row("acme"))

                        h.Answer(DialogResult.Yes)
                        h.RowMenu("acme", h.Form.DetachDatabaseToolStripMenuItem)
                        h.WaitFor(Function() h.Rows.Count = 0)
                        Assert.Empty(h.State()("Databases"))
                        ' After the detach, the record is gone from the state file but the
                        ' database file is still on disk.
                        Assert.True(IO.File.Exists(file))
                    End Sub)
    End Sub

    <Fact>
    Public Sub Job07_Sweep()
        Harness.Run(Sub(h)
                        h.AddDatabase("acme")
                        h.Open()
                        ' AddDatabase writes TransactionBacklog 7 into the record, so the row
                        ' starts at 7. After the sweep, both the row and the state file must read
                        ' 0.
                        Assert.Equal(7, h.Row("acme").TransactionBacklog)
                        h.Answer(DialogResult.Yes)
                        h.RowMenu("acme", h.Form.DatabaseMaintenanceSweepToolStripMenuItem)
                        h.WaitFor(Function() h.Row("acme").TransactionBacklog = 0)
                        Assert.Equal("Database Sweep:acme", h.Pane.lblBigStatus.Text)
                        Assert.Equal(0, CInt(h.State()("Databases")(0)("TransactionBacklog")))
                    End Sub)
    End Sub

    <Fact>
    Public Sub Job08_RestoreBackup()
        Harness.Run(Sub(h)
                        Dim backup = Path.Combine(h.Home, "acme_20260101.bkp")
                        File.WriteAllText(backup, "backed up")
                        Dim database = h.AddDatabase("acme", "current")
                        h.Open()
                        h.Pick(backup)
                        h.Form.btnRestoreBackup.PerformClick()
                        ' Restoring from the main button creates a new database named after the
                        ' backup file without its .bkp extension, holding the backup's bytes.
                        h.WaitFor(Function() h.Row("acme_20260101") IsNot Nothing)
                        Assert.Equal("Restore Backup", h.Pane.lblBigStatus.Text)
                        Assert.Equal("backed up", IO.File.ReadAllText(h.Row("acme_20260101").DatabasePath))

                        h.Pick(backup)
                        ' The second restore targets the existing row through its menu. No answer
                        ' is queued, so only the file dialog is expected. The test ends when the
                        ' database file's content equals the backup's.
                        h.RowMenu("acme", h.Form.RestoreBackupToThisDatabaseToolStripMenuItem)
                        h.WaitFor(Function() File.ReadAllText(database) = "backed up")
                    End Sub)
    End Sub

    <Fact>
    Public Sub Job09_BackupOne()
        Harness.Run(Sub(h)
                        h.AddDatabase("acme", "data")
                        h.Open()
                        h.RowMenu("acme", h.Form.BackupThisDatabaseWithoutDocumentsImagesToolStripMenuItem)
                        Dim folder = Path.Combine(h.Data, "databases")
                        ' Opened reads the log written by the script Harness sets as BROWSER. That
                        ' script appends each argument it gets, so the databases folder in the log
                        ' shows the folder was opened after the backup.
                        h.WaitFor(Function() h.Opened.Contains(folder))
                        Assert.Equal("Backup One", h.Pane.lblBigStatus.Text)
                        ' Single fails unless exactly one backup of acme exists in the folder, and
                        ' its content must match the database's.
                        Assert.Equal("data", File.ReadAllText(Directory.GetFiles(folder, "acme_*.bkp").Single()))
                    End Sub)
    End Sub

    <Fact>
    Public Sub Job10_BackupAll()
        Harness.Run(Sub(h)
                        Dim extra = Path.Combine(h.Home, "extra")
                        h.AddDatabase("acme")
                        h.AddDatabase("bravo")
                        ' One extra backup location is written into the state before the form
                        ' loads, so Backup All is expected to write to it and to the databases
                        ' folder alike.
                        h.State(Sub(s) s("BackupSettings")("Locations") = JArray.FromObject({New With {.Path = extra}}))
                        h.Open()
                        Assert.Equal("No Last Backup", h.Form.LastbackupLabel1.Text)
                        h.Form.btnBackupAll.PerformClick()
                        ' The last-backup label changing is the sign that the whole run has
                        ' finished. After that, each database must have exactly one backup in each
                        ' of the two places.
                        h.WaitFor(Function() h.Form.LastbackupLabel1.Text <> "No Last Backup")
                        For Each name In {"acme", "bravo"}
                            Assert.Equal("Backup complete", h.Row(name).Status)
                            Assert.Single(Directory.GetFiles(extra, name & "_*.bkp"))
                            Assert.Single(Directory.GetFiles(Path.Combine(h.Data, "databases"), name & "_*.bkp"))
                        Next
                    End Sub)
    End Sub

    <Fact>
    Public Sub Job11_UpgradeDatabases()
        Harness.Run(Sub(h)
                        h.AddDatabase("acme")
                        h.Open()
                        h.Form.TabControl1.SelectedTab = h.Form.TabPage3
                        ' The click is expected to switch to the first tab at once, which is
                        ' checked before any waiting. The row then reports Upgraded while the
                        ' state file records Up to date, two different strings.
                        h.Form.btnDBUpgrade.PerformClick()
                        Assert.Same(h.Form.TabPage1, h.Form.TabControl1.SelectedTab)
                        h.WaitFor(Function() h.Row("acme").Status = "Upgraded")
                        h.WaitFor(Function() CStr(h.State()("Databases")(0)("Status")) = "Up to date")
                    End Sub)
    End Sub

    <Fact>
    Public Sub Job12_BackupSettings()
        Harness.Run(Sub(h)
                        Dim folder = Directory.CreateDirectory(Path.Combine(h.Home, "browsed")).FullName
                        Dim locations = Function() h.State()("BackupSettings")("Locations").Select(Function(l) CStr(l("Path"))).ToList()
                        h.Open()
                        ' Focus moves through the controls in the order a user's would before Save
                        ' is pressed.
                        h.Form.TabControl1.SelectedTab = h.Form.TabPage2
                        h.Form.Backuptime1DateTimePicker.Focus()
                        ' Today plus 3.5 hours is 03:30, so the saved backuptime1_local must have
                        ' a time of day of 3 h 30 min.
                        h.Form.Backuptime1DateTimePicker.Value = Date.Today.AddHours(3.5)
                        h.Form.Backups2keepTextBox.Focus()
                        h.Form.Backups2keepTextBox.Text = "3"
                        h.Form.btnSave.Focus()
                        h.Form.btnSave.PerformClick()
                        Assert.Equal(3, CInt(h.State()("BackupSettings")("backups2keep")))
                        Assert.Equal(New TimeSpan(3, 30, 0), CDate(h.State()("BackupSettings")("backuptime1_local")).TimeOfDay)

                        ' An empty custom location and a cancelled folder dialog must both leave
                        ' the list empty. Each answer is queued just before the click that opens
                        ' its dialog.
                        h.Enter("")
                        h.Form.btnAddBackupLocationCustom.PerformClick()
                        h.Pick(Nothing)
                        h.Form.btnAddBackupLocation.PerformClick()
                        Assert.Empty(locations())
                        h.Enter("//server/backup")
                        h.Form.btnAddBackupLocationCustom.PerformClick()
                        h.Pick(folder)
                        h.Form.btnAddBackupLocation.PerformClick()
                        ' Locations keep the order they were added in, both in the state file and
                        ' in the grid.
                        Assert.Equal({"//server/backup", folder}, locations())
                        Dim rows = Function() h.Form.LocationsDataGridView.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(0).Value)).ToList()
                        Assert.Equal({"//server/backup", folder}, rows())

                        Dim before = h.Seen.Count
                        ' Row 1 is the second location, the picked folder, so removing it must
                        ' leave only the custom path.
                        h.Form.LocationsDataGridView.CurrentCell = h.Form.LocationsDataGridView.Rows(1).Cells(0)
                        h.Answer(DialogResult.No)
                        h.Form.RemoveThisBackupLocationToolStripMenuItem.PerformClick()
                        Assert.Equal({"//server/backup", folder}, locations())
                        h.Answer(DialogResult.Yes)
                        ' Only a No and a Yes were expected. The extra OK is used only if an error
                        ' box appears, and the Seen check below fails if one did, since exactly
                        ' two confirmations may follow the earlier count.
                        h.Answer(DialogResult.OK) ' an error box, were there one, is answered and seen
                        h.Form.RemoveThisBackupLocationToolStripMenuItem.PerformClick()
                        Assert.Equal({"Are you sure?", "Are you sure?"}, h.Seen.Skip(before))
                        Assert.Equal({"//server/backup"}, locations())
                        Assert.Equal({"//server/backup"}, rows())

                        ' Open closes the current form and loads a new one, so these checks read
                        ' the saved settings back through a fresh form.
                        h.Open()
                        Assert.Equal("3", h.Form.Backups2keepTextBox.Text)
                        h.Form.TabControl1.SelectedTab = h.Form.TabPage2
                        Assert.Equal({"//server/backup"}, rows())
                    End Sub)
    End Sub

    <Fact>
    Public Sub Job13_Monitoring()
        Harness.Run(Sub(h)
                        h.AddDatabase("acme")
                        h.Open()
                        Dim offUiThread = False
                        ' The handler sets the flag if any change on the row is raised from a
                        ' thread other than the form's. It stays set once set, so a single
                        ' off-thread update fails the test.
                        AddHandler h.Row("acme").PropertyChanged, Sub(sender, e) offUiThread = offUiThread OrElse h.Form.InvokeRequired
                        h.Form.btnMonitor.PerformClick()
                        Assert.Equal("Stop Monitoring", h.Form.btnMonitor.Text)
                        ' The state file is edited while monitoring runs. Since the service reads
                        ' it at each call, the next poll is expected to bring 9 and 3 to the row.
                        h.State(Sub(s)
                                    s("Databases")(0)("TransactionBacklog") = 9
                                    s("Databases")(0)("ActiveUsers") = 3
                                End Sub)
                        h.WaitFor(Function() h.Row("acme").TransactionBacklog = 9 AndAlso h.Row("acme").ActiveUsers = 3)
                        h.Form.btnMonitor.PerformClick()
                        Assert.Equal("Start Monitoring", h.Form.btnMonitor.Text)
                        ' Stopping must clear both values to Nothing, not leave the last polled
                        ' numbers.
                        h.WaitFor(Function() h.Row("acme").TransactionBacklog Is Nothing AndAlso h.Row("acme").ActiveUsers Is Nothing)
                        Assert.False(offUiThread)
                    End Sub)
    End Sub

    <Fact>
    Public Sub Job14_LicenceDisplay()
        Harness.Run(Sub(h)
                        h.Open()
                        ' The expiry is compared as dates, not as text, so any date format the
                        ' label uses passes as long as it names the same moment as the state's
                        ' Expires.
                        Dim licence = h.State()("License")
                        Assert.True(h.Form.StopLight1.TrueFalse)
                        Assert.Equal("Trial", h.Form.StatusLabel1.Text)
                        Assert.Equal("Trial", h.Form.VariantStrLabel1.Text)
                        Assert.Equal("1", h.Form.ComputersLabel1.Text)
                        Assert.Equal("1", h.Form.CompaniesLabel1.Text)
                        Assert.Equal(CDate(licence("Expires")), CDate(h.Form.ExpiresLabel1.Text))
                        ' The retail button stays hidden here, where the licence is left as the
                        ' service starts with it. Test 16 sets IsRetailVersion before it opens the
                        ' form.
                        Assert.False(h.Form.btnActivateRetail.Visible)
                    End Sub)
    End Sub

    <Fact>
    Public Sub Job15_RenewLicence()
        Harness.Run(Sub(h)
                        h.Open()
                        Dim requestcode As String = Nothing
                        ' Four dialogs are answered in order: a message box, then the renew form,
                        ' which Seen records by its title, License. The two OKs after it answer
                        ' the boxes that the form's own Renew clicks raise. The Use action runs
                        ' through BeginInvoke, and the timer keeps ticking inside each nested box.
                        h.Answer(DialogResult.OK)
                        h.Use(Of LicenseRenewForm)(Sub(f)
                                                        requestcode = f.tRequestCode.Text
                                                        f.btnRenew.PerformClick()
                                                        ' The first Renew runs with an empty code and must
                                                        ' raise Code Required; the second runs with a code
                                                        ' that is refused.
                                                        f.fLicenseCode.Text = "CODE-1"
                                                        f.btnRenew.PerformClick()
                                                        f.Close()
                                                    End Sub)
                        h.Answer(DialogResult.OK)
                        h.Answer(DialogResult.OK)
                        h.Form.btnRenew.PerformClick()
                        Assert.Equal({"The licence server could not renew the licence: this stand-in issues no licences", "License",
                                      "License Code Required", "The licence server refused the code: this stand-in issues no licences"}, h.Seen)
                        ' The request code shown in the form must equal the one the service holds
                        ' in the state file.
                        Assert.Equal(CStr(h.State()("License")("LicenseRequestCode")), requestcode)

                        h.StopService()
                        h.Answer(DialogResult.OK)
                        ' With the service stopped, the queue is the renew form, to be closed
                        ' straight away, then one OK for the connection error.
                        h.Use(Of LicenseRenewForm)(Sub(f) f.Close())
                        h.Answer(DialogResult.OK)
                        h.Form.btnRenew.PerformClick()
                        Assert.Contains("ConnectFailure", h.Seen.Last())
                    End Sub)
    End Sub

    <Fact>
    Public Sub Job16_ActivateRetail()
        Harness.Run(Sub(h)
                        ' The retail flag is set before Open so that the retail activation button
                        ' is available to click.
                        h.State(Sub(s) s("License")("IsRetailVersion") = True)
                        h.Open()
                        ' Unlike renewal, no message box comes before the form: Seen starts with
                        ' its title. The empty code and the refused code each raise one box,
                        ' answered by the two OKs.
                        h.Use(Of RetailRegisterForm)(Sub(f)
                                                          f.btnActivate.PerformClick()
                                                          f.fActivationCode.Text = "RETAIL-1"
                                                          f.btnActivate.PerformClick()
                                                          f.Close()
                                                      End Sub)
                        h.Answer(DialogResult.OK)
                        h.Answer(DialogResult.OK)
                        h.Form.btnActivateRetail.PerformClick()
                        Assert.Equal({"Activate Retail Version", "Activation Code Required", "The licence server refused the code: this stand-in issues no licences"}, h.Seen)

                        ' A separate run of the program with /activate must show a window with
                        ' that title by itself.
                        Dim ui = h.Launch("/activate")
                        h.WaitFor(Function() h.Windows("^Enter the activation code of your retail copy$").Any())
                        ui.Kill()

                        h.StopService()
                        ' With the service stopped, the form is closed unused and the one OK goes
                        ' to the connection error.
                        h.Use(Of RetailRegisterForm)(Sub(f) f.Close())
                        h.Answer(DialogResult.OK)
                        h.Form.btnActivateRetail.PerformClick()
                        Assert.Contains("ConnectFailure", h.Seen.Last())
                    End Sub)
    End Sub

    <Fact>
    Public Sub Job17_BuyNow()
        Harness.Run(Sub(h)
                        h.Open()
                        h.Form.btnBuyNow.PerformClick()
                        Dim code = CStr(h.State()("License")("LicenseRequestCode"))
                        ' The purchase address must carry the request code the service holds, and
                        ' it reaches the log through the BROWSER script.
                        h.WaitFor(Function() h.Opened.Contains("buy.aspx?requestcode=" & code))
                    End Sub)
    End Sub

    <Fact>
    Public Sub Job18_ProgramUpdate()
        Harness.Run(Sub(h)
                        Dim ran = Path.Combine(h.Home, "ran.txt")
                        Dim installer = Path.Combine(h.Data, "updates", "siBackend_Update.exe")
                        ' The installer is a shell script placed in the updates folder and made
                        ' executable. When run, it writes its arguments to ran.txt, which shows
                        ' how it was started.
                        File.WriteAllText(installer, "#!/bin/sh" & vbLf & "echo ""$@"" > """ & ran & """" & vbLf)
                        Process.Start("chmod", "+x " & installer).WaitForExit()
                        h.Open()
                        Assert.StartsWith("Update Available" & vbCrLf, h.Form.lblUpdateAvail.Text)
                        h.Answer(DialogResult.OK)
                        ' A Label has no PerformClick, so Harness.Click calls its protected
                        ' OnClick. The one message box must show the installer's write time and
                        ' the installed build date in the same dd MMM yyyy HH:mm format.
                        Harness.Click(h.Form.lblUpdateAvail)
                        Assert.Contains("The latest update available is " & File.GetLastWriteTime(installer).ToString("dd MMM yyyy HH:mm"), h.Seen.Single())
                        Assert.Contains("Installed version " & VersionInfo.BuildDate.ToString("dd MMM yyyy HH:mm"), h.Seen.Single())

                        h.Form.btnDownloadUpdate.PerformClick()
                        ' Starting the download closes the form. The installer must have been
                        ' copied to the files folder and run with /passive /run /silent.
                        Assert.True(h.Form.IsDisposed)
                        Assert.True(File.Exists(Path.Combine(h.Data, "files", "siBackend_Update.exe")))
                        h.WaitFor(Function() File.Exists(ran) AndAlso File.ReadAllText(ran).Trim() = "/passive /run /silent")
                    End Sub)
    End Sub

    <Fact>
    Public Sub Job19_OpenFolders()
        Harness.Run(Sub(h)
                        h.Open()
                        h.Form.TabControl1.SelectedTab = h.Form.TabPage2
                        For Each link In {h.Form.lblDefaultDatabasePath, h.Form.lblAppDataFolder}
                            ' A LinkLabel reacts to OnLinkClicked with its first link, not to
                            ' OnClick.
                            Harness.Click(link, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(link.Links(0)))
                        Next
                        ' Each path is matched with the newline the script writes after it. Since
                        ' the databases path begins with the data path, Data & vbLf only matches a
                        ' line that is the data folder itself, not the databases folder.
                        h.WaitFor(Function() h.Opened.Contains(Path.Combine(h.Data, "databases") & vbLf) AndAlso h.Opened.Contains(h.Data & vbLf))
                    End Sub)
    End Sub

    <Fact>
    Public Sub Job20_TaskAlreadyRunning()
        Harness.Run(Sub(h)
                        ' A task is started on the service by a direct call before the form
                        ' exists, so the form finds it already running when it loads.
                        h.Call("demotask")
                        h.During = Sub()
                                       ' During runs at each timer tick. Once the pane shows a
                                       ' demo step, it cancels the task through the service, which
                                       ' lets the task end so that Open's wait for Ready can
                                       ' finish.
                                       If h.Panes.LastOrDefault() Like "Demo Task: Demo step*" Then h.Call("demotaskcancel")
                                   End Sub
                        h.Open()
                        ' The pane's title still naming the demo task shows that the form took up
                        ' the task that was already running.
                        Assert.Equal("Demo Task", h.Pane.lblBigStatus.Text)
                    End Sub)
    End Sub

    <Fact>
    Public Sub Job21_Close()
        Harness.Run(Sub(h)
                        Dim ui = h.Launch("")
                        ' A window whose name begins with Version is the sign that the form has
                        ' loaded. The extra second of sleep comes before the main window, matched
                        ' by its exact title, is passed to X11.CloseWindow.
                        h.WaitFor(Function() h.Windows("^Version [0-9]").Any())
                        Threading.Thread.Sleep(1000)
                        X11.CloseWindow(h.Windows("^SI Backend Control Panel$").Single())
                        ' The program must exit within 20 seconds of its window being closed.
                        Assert.True(ui.WaitForExit(20000))
                    End Sub)
    End Sub

    <Fact>
    Public Sub Job22_DemoTask()
        Harness.Run(Sub(h)
                        h.Open()
                        h.During = Sub()
                                       ' The cancel button is pressed only once the pane has
                                       ' recorded more than one state, so the task has made
                                       ' progress before it is stopped.
                                       If h.Pane.btnCancel.Visible AndAlso h.Panes.Count > 1 Then h.Pane.btnCancel.PerformClick()
                                   End Sub
                        h.Form.TabControl1.SelectedTab = h.Form.TabPage3
                        ' The demo button is made visible on its tab first, because PerformClick
                        ' raises no click on a button that cannot be selected.
                        h.Form.btnDemoTask.Visible = True
                        h.Form.btnDemoTask.PerformClick()
                        Assert.Equal("Demo Task", h.Pane.lblBigStatus.Text)
                        ' The service's record of task 0 must say Cancelled and must not have
                        ' reached step 10.
                        Assert.Contains("Cancelled", h.Call("task", "0"))
                        Assert.DoesNotContain("Demo step 10", h.Call("task", "0"))
                    End Sub)
    End Sub
End Class
