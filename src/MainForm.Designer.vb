<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Backuptime1Label As System.Windows.Forms.Label
        Dim Backuptime2Label As System.Windows.Forms.Label
        Dim Backups2keepLabel As System.Windows.Forms.Label
        Dim ExpiresLabel As System.Windows.Forms.Label
        Dim CompaniesLabel As System.Windows.Forms.Label
        Dim ComputersLabel As System.Windows.Forms.Label
        Dim StatusLabel As System.Windows.Forms.Label
        Dim ValidLabel As System.Windows.Forms.Label
        Dim VariantStrLabel As System.Windows.Forms.Label
        Dim Label3 As System.Windows.Forms.Label
        Dim LastbackupLabel As System.Windows.Forms.Label
        Dim Label2 As System.Windows.Forms.Label
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.DatabaseName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DescriptionDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DatabasePath = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Status = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TransactionBacklog = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ActiveUsers = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ServerDatabaseBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DetachDatabaseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DatabaseMaintenanceSweepToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RestoreBackupToThisDatabaseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BackupThisDatabaseWithoutDocumentsImagesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.lStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.fNewCompanyName = New System.Windows.Forms.TextBox()
        Me.btnNewCompany = New System.Windows.Forms.Button()
        Me.btnDemoTask = New System.Windows.Forms.Button()
        Me.btnAttachDatabase = New System.Windows.Forms.Button()
        Me.btnDBUpgrade = New System.Windows.Forms.Button()
        Me.btnBackupAll = New System.Windows.Forms.Button()
        Me.Backuptime1DateTimePicker = New System.Windows.Forms.DateTimePicker()
        Me.bsBackupSettings = New System.Windows.Forms.BindingSource(Me.components)
        Me.Backuptime2DateTimePicker = New System.Windows.Forms.DateTimePicker()
        Me.Backups2keepTextBox = New System.Windows.Forms.TextBox()
        Me.LocationsDataGridView = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.WithImages = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Compress = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.NewestOnly = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.LocationsBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.btnAddBackupLocation = New System.Windows.Forms.Button()
        Me.ContextMenu_BackupLocations = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RemoveThisBackupLocationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnRestoreBackup = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.LastbackupLabel1 = New System.Windows.Forms.Label()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.btnMonitor = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.btnBuyNow = New System.Windows.Forms.Button()
        Me.btnActivateRetail = New System.Windows.Forms.Button()
        Me.VariantStrLabel1 = New System.Windows.Forms.Label()
        Me.ServerLicenseBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.btnRenew = New System.Windows.Forms.Button()
        Me.StopLight1 = New BackendUI.StopLight()
        Me.StatusLabel1 = New System.Windows.Forms.Label()
        Me.ComputersLabel1 = New System.Windows.Forms.Label()
        Me.CompaniesLabel1 = New System.Windows.Forms.Label()
        Me.ExpiresLabel1 = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.lblUpdateAvail = New System.Windows.Forms.Label()
        Me.lblVersionDate = New System.Windows.Forms.Label()
        Me.btnDownloadUpdate = New System.Windows.Forms.Button()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.lblAppDataFolder = New System.Windows.Forms.LinkLabel()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.lblDefaultDatabasePath = New System.Windows.Forms.LinkLabel()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tmrBacklog = New System.Windows.Forms.Timer(Me.components)
        Me.btnAddBackupLocationCustom = New System.Windows.Forms.Button()
        Backuptime1Label = New System.Windows.Forms.Label()
        Backuptime2Label = New System.Windows.Forms.Label()
        Backups2keepLabel = New System.Windows.Forms.Label()
        ExpiresLabel = New System.Windows.Forms.Label()
        CompaniesLabel = New System.Windows.Forms.Label()
        ComputersLabel = New System.Windows.Forms.Label()
        StatusLabel = New System.Windows.Forms.Label()
        ValidLabel = New System.Windows.Forms.Label()
        VariantStrLabel = New System.Windows.Forms.Label()
        Label3 = New System.Windows.Forms.Label()
        LastbackupLabel = New System.Windows.Forms.Label()
        Label2 = New System.Windows.Forms.Label()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ServerDatabaseBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.bsBackupSettings, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LocationsDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LocationsBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenu_BackupLocations.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.ServerLicenseBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Backuptime1Label
        '
        Backuptime1Label.AutoSize = True
        Backuptime1Label.Location = New System.Drawing.Point(16, 24)
        Backuptime1Label.Name = "Backuptime1Label"
        Backuptime1Label.Size = New System.Drawing.Size(79, 13)
        Backuptime1Label.TabIndex = 11
        Backuptime1Label.Text = "Backup Time 1"
        '
        'Backuptime2Label
        '
        Backuptime2Label.AutoSize = True
        Backuptime2Label.Location = New System.Drawing.Point(16, 50)
        Backuptime2Label.Name = "Backuptime2Label"
        Backuptime2Label.Size = New System.Drawing.Size(79, 13)
        Backuptime2Label.TabIndex = 13
        Backuptime2Label.Text = "Backup Time 2"
        '
        'Backups2keepLabel
        '
        Backups2keepLabel.AutoSize = True
        Backups2keepLabel.Location = New System.Drawing.Point(16, 74)
        Backups2keepLabel.Name = "Backups2keepLabel"
        Backups2keepLabel.Size = New System.Drawing.Size(139, 13)
        Backups2keepLabel.TabIndex = 15
        Backups2keepLabel.Text = "Number of backups to keep"
        '
        'ExpiresLabel
        '
        ExpiresLabel.AutoSize = True
        ExpiresLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ExpiresLabel.Location = New System.Drawing.Point(23, 23)
        ExpiresLabel.Name = "ExpiresLabel"
        ExpiresLabel.Size = New System.Drawing.Size(52, 13)
        ExpiresLabel.TabIndex = 13
        ExpiresLabel.Text = "Expires:"
        '
        'CompaniesLabel
        '
        CompaniesLabel.AutoSize = True
        CompaniesLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CompaniesLabel.Location = New System.Drawing.Point(4, 40)
        CompaniesLabel.Name = "CompaniesLabel"
        CompaniesLabel.Size = New System.Drawing.Size(72, 13)
        CompaniesLabel.TabIndex = 14
        CompaniesLabel.Text = "Companies:"
        '
        'ComputersLabel
        '
        ComputersLabel.AutoSize = True
        ComputersLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ComputersLabel.Location = New System.Drawing.Point(6, 59)
        ComputersLabel.Name = "ComputersLabel"
        ComputersLabel.Size = New System.Drawing.Size(70, 13)
        ComputersLabel.TabIndex = 15
        ComputersLabel.Text = "Computers:"
        '
        'StatusLabel
        '
        StatusLabel.AutoSize = True
        StatusLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        StatusLabel.Location = New System.Drawing.Point(29, 78)
        StatusLabel.Name = "StatusLabel"
        StatusLabel.Size = New System.Drawing.Size(47, 13)
        StatusLabel.TabIndex = 16
        StatusLabel.Text = "Status:"
        '
        'ValidLabel
        '
        ValidLabel.AutoSize = True
        ValidLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ValidLabel.Location = New System.Drawing.Point(37, 100)
        ValidLabel.Name = "ValidLabel"
        ValidLabel.Size = New System.Drawing.Size(39, 13)
        ValidLabel.TabIndex = 17
        ValidLabel.Text = "Valid:"
        '
        'VariantStrLabel
        '
        VariantStrLabel.AutoSize = True
        VariantStrLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        VariantStrLabel.Location = New System.Drawing.Point(22, 121)
        VariantStrLabel.Name = "VariantStrLabel"
        VariantStrLabel.Size = New System.Drawing.Size(53, 13)
        VariantStrLabel.TabIndex = 24
        VariantStrLabel.Text = "Version:"
        '
        'Label3
        '
        Label3.AutoSize = True
        Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label3.Location = New System.Drawing.Point(4, 16)
        Label3.Name = "Label3"
        Label3.Size = New System.Drawing.Size(53, 13)
        Label3.TabIndex = 19
        Label3.Text = "Version:"
        '
        'LastbackupLabel
        '
        LastbackupLabel.AutoSize = True
        LastbackupLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        LastbackupLabel.Location = New System.Drawing.Point(366, 16)
        LastbackupLabel.Name = "LastbackupLabel"
        LastbackupLabel.Size = New System.Drawing.Size(82, 13)
        LastbackupLabel.TabIndex = 22
        LastbackupLabel.Text = "Last Backup:"
        '
        'Label2
        '
        Label2.AutoSize = True
        Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label2.ForeColor = System.Drawing.Color.Green
        Label2.Location = New System.Drawing.Point(366, 79)
        Label2.Name = "Label2"
        Label2.Size = New System.Drawing.Size(349, 13)
        Label2.TabIndex = 24
        Label2.Text = "A backup is done automatically to the default database path"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.AutoGenerateColumns = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DatabaseName, Me.DescriptionDataGridViewTextBoxColumn, Me.DatabasePath, Me.Status, Me.TransactionBacklog, Me.ActiveUsers})
        Me.DataGridView1.DataSource = Me.ServerDatabaseBindingSource
        Me.DataGridView1.Location = New System.Drawing.Point(7, 16)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.Size = New System.Drawing.Size(707, 124)
        Me.DataGridView1.TabIndex = 0
        '
        'DatabaseName
        '
        Me.DatabaseName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DatabaseName.DataPropertyName = "DatabaseName"
        Me.DatabaseName.HeaderText = "Database Name"
        Me.DatabaseName.Name = "DatabaseName"
        Me.DatabaseName.ReadOnly = True
        '
        'DescriptionDataGridViewTextBoxColumn
        '
        Me.DescriptionDataGridViewTextBoxColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DescriptionDataGridViewTextBoxColumn.DataPropertyName = "Description"
        Me.DescriptionDataGridViewTextBoxColumn.HeaderText = "Description"
        Me.DescriptionDataGridViewTextBoxColumn.Name = "DescriptionDataGridViewTextBoxColumn"
        Me.DescriptionDataGridViewTextBoxColumn.Width = 85
        '
        'DatabasePath
        '
        Me.DatabasePath.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DatabasePath.DataPropertyName = "DatabasePath"
        Me.DatabasePath.HeaderText = "Database Path"
        Me.DatabasePath.Name = "DatabasePath"
        Me.DatabasePath.ReadOnly = True
        Me.DatabasePath.Width = 95
        '
        'Status
        '
        Me.Status.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Status.DataPropertyName = "Status"
        Me.Status.HeaderText = "Status"
        Me.Status.Name = "Status"
        Me.Status.ReadOnly = True
        Me.Status.Width = 62
        '
        'TransactionBacklog
        '
        Me.TransactionBacklog.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.TransactionBacklog.DataPropertyName = "TransactionBacklog"
        Me.TransactionBacklog.HeaderText = "Transaction Backlog"
        Me.TransactionBacklog.Name = "TransactionBacklog"
        Me.TransactionBacklog.ReadOnly = True
        Me.TransactionBacklog.Width = 119
        '
        'ActiveUsers
        '
        Me.ActiveUsers.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.ActiveUsers.DataPropertyName = "ActiveUsers"
        Me.ActiveUsers.HeaderText = "Active Connections"
        Me.ActiveUsers.Name = "ActiveUsers"
        Me.ActiveUsers.ReadOnly = True
        Me.ActiveUsers.Width = 114
        '
        'ServerDatabaseBindingSource
        '
        Me.ServerDatabaseBindingSource.DataSource = GetType(BackendUI.DatabaseExt)
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DetachDatabaseToolStripMenuItem, Me.DatabaseMaintenanceSweepToolStripMenuItem, Me.RestoreBackupToThisDatabaseToolStripMenuItem, Me.BackupThisDatabaseWithoutDocumentsImagesToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(347, 92)
        '
        'DetachDatabaseToolStripMenuItem
        '
        Me.DetachDatabaseToolStripMenuItem.Name = "DetachDatabaseToolStripMenuItem"
        Me.DetachDatabaseToolStripMenuItem.Size = New System.Drawing.Size(346, 22)
        Me.DetachDatabaseToolStripMenuItem.Text = "Detach Database"
        '
        'DatabaseMaintenanceSweepToolStripMenuItem
        '
        Me.DatabaseMaintenanceSweepToolStripMenuItem.Name = "DatabaseMaintenanceSweepToolStripMenuItem"
        Me.DatabaseMaintenanceSweepToolStripMenuItem.Size = New System.Drawing.Size(346, 22)
        Me.DatabaseMaintenanceSweepToolStripMenuItem.Text = "Database Maintenance - Sweep"
        '
        'RestoreBackupToThisDatabaseToolStripMenuItem
        '
        Me.RestoreBackupToThisDatabaseToolStripMenuItem.Name = "RestoreBackupToThisDatabaseToolStripMenuItem"
        Me.RestoreBackupToThisDatabaseToolStripMenuItem.Size = New System.Drawing.Size(346, 22)
        Me.RestoreBackupToThisDatabaseToolStripMenuItem.Text = "Restore Backup To This Database"
        '
        'BackupThisDatabaseWithoutDocumentsImagesToolStripMenuItem
        '
        Me.BackupThisDatabaseWithoutDocumentsImagesToolStripMenuItem.Name = "BackupThisDatabaseWithoutDocumentsImagesToolStripMenuItem"
        Me.BackupThisDatabaseWithoutDocumentsImagesToolStripMenuItem.Size = New System.Drawing.Size(346, 22)
        Me.BackupThisDatabaseWithoutDocumentsImagesToolStripMenuItem.Text = "Backup this database - Without Documents/Images"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lStatus})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 458)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(744, 22)
        Me.StatusStrip1.TabIndex = 1
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'lStatus
        '
        Me.lStatus.Name = "lStatus"
        Me.lStatus.Size = New System.Drawing.Size(12, 17)
        Me.lStatus.Text = "-"
        '
        'fNewCompanyName
        '
        Me.fNewCompanyName.Location = New System.Drawing.Point(7, 19)
        Me.fNewCompanyName.Name = "fNewCompanyName"
        Me.fNewCompanyName.Size = New System.Drawing.Size(240, 20)
        Me.fNewCompanyName.TabIndex = 3
        '
        'btnNewCompany
        '
        Me.btnNewCompany.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNewCompany.Location = New System.Drawing.Point(7, 45)
        Me.btnNewCompany.Name = "btnNewCompany"
        Me.btnNewCompany.Size = New System.Drawing.Size(240, 28)
        Me.btnNewCompany.TabIndex = 4
        Me.btnNewCompany.Text = "Create New Company"
        Me.btnNewCompany.UseVisualStyleBackColor = True
        '
        'btnDemoTask
        '
        Me.btnDemoTask.Location = New System.Drawing.Point(181, 6)
        Me.btnDemoTask.Name = "btnDemoTask"
        Me.btnDemoTask.Size = New System.Drawing.Size(75, 23)
        Me.btnDemoTask.TabIndex = 5
        Me.btnDemoTask.Text = "Demo Task"
        Me.btnDemoTask.UseVisualStyleBackColor = True
        Me.btnDemoTask.Visible = False
        '
        'btnAttachDatabase
        '
        Me.btnAttachDatabase.Location = New System.Drawing.Point(6, 19)
        Me.btnAttachDatabase.Name = "btnAttachDatabase"
        Me.btnAttachDatabase.Size = New System.Drawing.Size(145, 23)
        Me.btnAttachDatabase.TabIndex = 7
        Me.btnAttachDatabase.Text = "Attach Database"
        Me.btnAttachDatabase.UseVisualStyleBackColor = True
        '
        'btnDBUpgrade
        '
        Me.btnDBUpgrade.Location = New System.Drawing.Point(6, 6)
        Me.btnDBUpgrade.Name = "btnDBUpgrade"
        Me.btnDBUpgrade.Size = New System.Drawing.Size(169, 23)
        Me.btnDBUpgrade.TabIndex = 9
        Me.btnDBUpgrade.Text = "Manual Database Upgrade"
        Me.btnDBUpgrade.UseVisualStyleBackColor = True
        '
        'btnBackupAll
        '
        Me.btnBackupAll.Location = New System.Drawing.Point(157, 19)
        Me.btnBackupAll.Name = "btnBackupAll"
        Me.btnBackupAll.Size = New System.Drawing.Size(115, 23)
        Me.btnBackupAll.TabIndex = 10
        Me.btnBackupAll.Text = "Backup All Now"
        Me.btnBackupAll.UseVisualStyleBackColor = True
        '
        'Backuptime1DateTimePicker
        '
        Me.Backuptime1DateTimePicker.CustomFormat = "HH:mm"
        Me.Backuptime1DateTimePicker.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.bsBackupSettings, "backuptime1_local", True))
        Me.Backuptime1DateTimePicker.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.Backuptime1DateTimePicker.Location = New System.Drawing.Point(93, 20)
        Me.Backuptime1DateTimePicker.Name = "Backuptime1DateTimePicker"
        Me.Backuptime1DateTimePicker.ShowUpDown = True
        Me.Backuptime1DateTimePicker.Size = New System.Drawing.Size(56, 20)
        Me.Backuptime1DateTimePicker.TabIndex = 12
        Me.Backuptime1DateTimePicker.Value = New Date(2012, 2, 20, 16, 20, 0, 0)
        '
        'bsBackupSettings
        '
        Me.bsBackupSettings.DataSource = GetType(BackendServiceClient.ServerBackupSettings)
        '
        'Backuptime2DateTimePicker
        '
        Me.Backuptime2DateTimePicker.CustomFormat = "HH:mm"
        Me.Backuptime2DateTimePicker.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.bsBackupSettings, "backuptime2_local", True))
        Me.Backuptime2DateTimePicker.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.Backuptime2DateTimePicker.Location = New System.Drawing.Point(93, 46)
        Me.Backuptime2DateTimePicker.Name = "Backuptime2DateTimePicker"
        Me.Backuptime2DateTimePicker.ShowUpDown = True
        Me.Backuptime2DateTimePicker.Size = New System.Drawing.Size(56, 20)
        Me.Backuptime2DateTimePicker.TabIndex = 14
        Me.Backuptime2DateTimePicker.Value = New Date(2012, 2, 20, 16, 20, 0, 0)
        '
        'Backups2keepTextBox
        '
        Me.Backups2keepTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bsBackupSettings, "backups2keep", True))
        Me.Backups2keepTextBox.Location = New System.Drawing.Point(161, 72)
        Me.Backups2keepTextBox.Name = "Backups2keepTextBox"
        Me.Backups2keepTextBox.Size = New System.Drawing.Size(48, 20)
        Me.Backups2keepTextBox.TabIndex = 16
        '
        'LocationsDataGridView
        '
        Me.LocationsDataGridView.AllowUserToAddRows = False
        Me.LocationsDataGridView.AllowUserToDeleteRows = False
        Me.LocationsDataGridView.AutoGenerateColumns = False
        Me.LocationsDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.LocationsDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.WithImages, Me.Compress, Me.NewestOnly})
        Me.LocationsDataGridView.DataSource = Me.LocationsBindingSource
        Me.LocationsDataGridView.Location = New System.Drawing.Point(9, 98)
        Me.LocationsDataGridView.Name = "LocationsDataGridView"
        Me.LocationsDataGridView.RowHeadersVisible = False
        Me.LocationsDataGridView.Size = New System.Drawing.Size(707, 133)
        Me.LocationsDataGridView.TabIndex = 18
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn1.DataPropertyName = "Path"
        Me.DataGridViewTextBoxColumn1.HeaderText = "Path"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        '
        'WithImages
        '
        Me.WithImages.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.WithImages.DataPropertyName = "WithImages"
        Me.WithImages.HeaderText = "With Images"
        Me.WithImages.Name = "WithImages"
        Me.WithImages.Width = 72
        '
        'Compress
        '
        Me.Compress.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.Compress.DataPropertyName = "Compress"
        Me.Compress.HeaderText = "Compress"
        Me.Compress.Name = "Compress"
        Me.Compress.Width = 59
        '
        'NewestOnly
        '
        Me.NewestOnly.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.NewestOnly.DataPropertyName = "NewestOnly"
        Me.NewestOnly.HeaderText = "Newest Only"
        Me.NewestOnly.Name = "NewestOnly"
        Me.NewestOnly.Width = 73
        '
        'LocationsBindingSource
        '
        Me.LocationsBindingSource.DataMember = "Locations"
        Me.LocationsBindingSource.DataSource = Me.bsBackupSettings
        '
        'btnAddBackupLocation
        '
        Me.btnAddBackupLocation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddBackupLocation.Location = New System.Drawing.Point(515, 237)
        Me.btnAddBackupLocation.Name = "btnAddBackupLocation"
        Me.btnAddBackupLocation.Size = New System.Drawing.Size(201, 23)
        Me.btnAddBackupLocation.TabIndex = 19
        Me.btnAddBackupLocation.Text = "Add Backup Location - Browse"
        Me.btnAddBackupLocation.UseVisualStyleBackColor = True
        '
        'ContextMenu_BackupLocations
        '
        Me.ContextMenu_BackupLocations.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RemoveThisBackupLocationToolStripMenuItem})
        Me.ContextMenu_BackupLocations.Name = "ContextMenu_BackupLocations"
        Me.ContextMenu_BackupLocations.Size = New System.Drawing.Size(228, 26)
        '
        'RemoveThisBackupLocationToolStripMenuItem
        '
        Me.RemoveThisBackupLocationToolStripMenuItem.Name = "RemoveThisBackupLocationToolStripMenuItem"
        Me.RemoveThisBackupLocationToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.RemoveThisBackupLocationToolStripMenuItem.Text = "Remove this backup location"
        '
        'btnRestoreBackup
        '
        Me.btnRestoreBackup.Location = New System.Drawing.Point(387, 19)
        Me.btnRestoreBackup.Name = "btnRestoreBackup"
        Me.btnRestoreBackup.Size = New System.Drawing.Size(113, 23)
        Me.btnRestoreBackup.TabIndex = 20
        Me.btnRestoreBackup.Text = "Restore Backup"
        Me.btnRestoreBackup.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnAddBackupLocationCustom)
        Me.GroupBox1.Controls.Add(Label2)
        Me.GroupBox1.Controls.Add(LastbackupLabel)
        Me.GroupBox1.Controls.Add(Me.Backups2keepTextBox)
        Me.GroupBox1.Controls.Add(Me.LastbackupLabel1)
        Me.GroupBox1.Controls.Add(Me.Backuptime1DateTimePicker)
        Me.GroupBox1.Controls.Add(Backuptime1Label)
        Me.GroupBox1.Controls.Add(Me.Backuptime2DateTimePicker)
        Me.GroupBox1.Controls.Add(Me.btnAddBackupLocation)
        Me.GroupBox1.Controls.Add(Backuptime2Label)
        Me.GroupBox1.Controls.Add(Me.LocationsDataGridView)
        Me.GroupBox1.Controls.Add(Backups2keepLabel)
        Me.GroupBox1.Controls.Add(Me.btnSave)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(722, 297)
        Me.GroupBox1.TabIndex = 21
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Backup"
        '
        'LastbackupLabel1
        '
        Me.LastbackupLabel1.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bsBackupSettings, "lastbackup", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation, "No Last Backup", "dd MMM yyyy HH:mm:ss"))
        Me.LastbackupLabel1.Location = New System.Drawing.Point(454, 16)
        Me.LastbackupLabel1.Name = "LastbackupLabel1"
        Me.LastbackupLabel1.Size = New System.Drawing.Size(209, 22)
        Me.LastbackupLabel1.TabIndex = 23
        Me.LastbackupLabel1.Text = "---------------------------"
        '
        'btnSave
        '
        Me.btnSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.Image = My.Resources.Resources.page_save
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.Location = New System.Drawing.Point(9, 237)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(200, 52)
        Me.btnSave.TabIndex = 17
        Me.btnSave.Text = "Save Backup Settings"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnNewCompany)
        Me.GroupBox2.Controls.Add(Me.fNewCompanyName)
        Me.GroupBox2.Location = New System.Drawing.Point(275, 223)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(256, 82)
        Me.GroupBox2.TabIndex = 22
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "New Company Database"
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.GroupBox5)
        Me.GroupBox3.Controls.Add(Me.DataGridView1)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 7)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(720, 210)
        Me.GroupBox3.TabIndex = 23
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Databases"
        '
        'GroupBox5
        '
        Me.GroupBox5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox5.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox5.Controls.Add(Me.btnMonitor)
        Me.GroupBox5.Controls.Add(Me.btnAttachDatabase)
        Me.GroupBox5.Controls.Add(Me.btnBackupAll)
        Me.GroupBox5.Controls.Add(Me.btnRestoreBackup)
        Me.GroupBox5.Location = New System.Drawing.Point(6, 154)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(708, 50)
        Me.GroupBox5.TabIndex = 25
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Database Tasks"
        '
        'btnMonitor
        '
        Me.btnMonitor.Location = New System.Drawing.Point(555, 19)
        Me.btnMonitor.Name = "btnMonitor"
        Me.btnMonitor.Size = New System.Drawing.Size(105, 23)
        Me.btnMonitor.TabIndex = 26
        Me.btnMonitor.Text = "Start Monitoring"
        Me.btnMonitor.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.btnBuyNow)
        Me.GroupBox4.Controls.Add(Me.btnActivateRetail)
        Me.GroupBox4.Controls.Add(Me.VariantStrLabel1)
        Me.GroupBox4.Controls.Add(VariantStrLabel)
        Me.GroupBox4.Controls.Add(Me.btnRenew)
        Me.GroupBox4.Controls.Add(Me.StopLight1)
        Me.GroupBox4.Controls.Add(ValidLabel)
        Me.GroupBox4.Controls.Add(StatusLabel)
        Me.GroupBox4.Controls.Add(Me.StatusLabel1)
        Me.GroupBox4.Controls.Add(ComputersLabel)
        Me.GroupBox4.Controls.Add(Me.ComputersLabel1)
        Me.GroupBox4.Controls.Add(CompaniesLabel)
        Me.GroupBox4.Controls.Add(Me.CompaniesLabel1)
        Me.GroupBox4.Controls.Add(ExpiresLabel)
        Me.GroupBox4.Controls.Add(Me.ExpiresLabel1)
        Me.GroupBox4.Location = New System.Drawing.Point(6, 223)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(263, 203)
        Me.GroupBox4.TabIndex = 24
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "License"
        '
        'btnBuyNow
        '
        Me.btnBuyNow.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBuyNow.ForeColor = System.Drawing.Color.DarkBlue
        Me.btnBuyNow.Location = New System.Drawing.Point(6, 174)
        Me.btnBuyNow.Name = "btnBuyNow"
        Me.btnBuyNow.Size = New System.Drawing.Size(250, 23)
        Me.btnBuyNow.TabIndex = 27
        Me.btnBuyNow.Text = "Buy Now"
        Me.btnBuyNow.UseVisualStyleBackColor = True
        '
        'btnActivateRetail
        '
        Me.btnActivateRetail.Location = New System.Drawing.Point(151, 147)
        Me.btnActivateRetail.Name = "btnActivateRetail"
        Me.btnActivateRetail.Size = New System.Drawing.Size(105, 23)
        Me.btnActivateRetail.TabIndex = 26
        Me.btnActivateRetail.Text = "Activate Retail Version"
        Me.btnActivateRetail.UseVisualStyleBackColor = True
        '
        'VariantStrLabel1
        '
        Me.VariantStrLabel1.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ServerLicenseBindingSource, "VariantStr", True))
        Me.VariantStrLabel1.Location = New System.Drawing.Point(82, 121)
        Me.VariantStrLabel1.Name = "VariantStrLabel1"
        Me.VariantStrLabel1.Size = New System.Drawing.Size(168, 13)
        Me.VariantStrLabel1.TabIndex = 25
        Me.VariantStrLabel1.Text = "Label2"
        '
        'ServerLicenseBindingSource
        '
        Me.ServerLicenseBindingSource.DataSource = GetType(BackendServiceClient.ServerLicense)
        '
        'btnRenew
        '
        Me.btnRenew.Location = New System.Drawing.Point(6, 147)
        Me.btnRenew.Name = "btnRenew"
        Me.btnRenew.Size = New System.Drawing.Size(127, 23)
        Me.btnRenew.TabIndex = 26
        Me.btnRenew.Text = "Renew Or Upgrade"
        Me.btnRenew.UseVisualStyleBackColor = True
        '
        'StopLight1
        '
        Me.StopLight1.BackColor = System.Drawing.Color.Transparent
        Me.StopLight1.DataBindings.Add(New System.Windows.Forms.Binding("TrueFalse", Me.ServerLicenseBindingSource, "Valid", True))
        Me.StopLight1.Location = New System.Drawing.Point(82, 95)
        Me.StopLight1.Name = "StopLight1"
        Me.StopLight1.Size = New System.Drawing.Size(27, 23)
        Me.StopLight1.TabIndex = 25
        Me.StopLight1.TrueFalse = False
        '
        'StatusLabel1
        '
        Me.StatusLabel1.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ServerLicenseBindingSource, "Status", True))
        Me.StatusLabel1.Location = New System.Drawing.Point(82, 78)
        Me.StatusLabel1.Name = "StatusLabel1"
        Me.StatusLabel1.Size = New System.Drawing.Size(165, 13)
        Me.StatusLabel1.TabIndex = 17
        Me.StatusLabel1.Text = "Label2"
        '
        'ComputersLabel1
        '
        Me.ComputersLabel1.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ServerLicenseBindingSource, "Computers", True))
        Me.ComputersLabel1.Location = New System.Drawing.Point(82, 59)
        Me.ComputersLabel1.Name = "ComputersLabel1"
        Me.ComputersLabel1.Size = New System.Drawing.Size(100, 13)
        Me.ComputersLabel1.TabIndex = 16
        Me.ComputersLabel1.Text = "Label2"
        '
        'CompaniesLabel1
        '
        Me.CompaniesLabel1.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ServerLicenseBindingSource, "Companies", True))
        Me.CompaniesLabel1.Location = New System.Drawing.Point(82, 40)
        Me.CompaniesLabel1.Name = "CompaniesLabel1"
        Me.CompaniesLabel1.Size = New System.Drawing.Size(100, 13)
        Me.CompaniesLabel1.TabIndex = 15
        Me.CompaniesLabel1.Text = "Label2"
        '
        'ExpiresLabel1
        '
        Me.ExpiresLabel1.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ServerLicenseBindingSource, "Expires", True))
        Me.ExpiresLabel1.Location = New System.Drawing.Point(82, 23)
        Me.ExpiresLabel1.Name = "ExpiresLabel1"
        Me.ExpiresLabel1.Size = New System.Drawing.Size(168, 13)
        Me.ExpiresLabel1.TabIndex = 14
        Me.ExpiresLabel1.Text = "Label2"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(744, 480)
        Me.TabControl1.TabIndex = 25
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.GroupBox9)
        Me.TabPage1.Controls.Add(Me.GroupBox6)
        Me.TabPage1.Controls.Add(Me.GroupBox3)
        Me.TabPage1.Controls.Add(Me.GroupBox2)
        Me.TabPage1.Controls.Add(Me.GroupBox4)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(736, 454)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Main / Databases"
        '
        'GroupBox9
        '
        Me.GroupBox9.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox9.Controls.Add(Me.Label1)
        Me.GroupBox9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox9.Location = New System.Drawing.Point(537, 223)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(189, 90)
        Me.GroupBox9.TabIndex = 26
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Support Information"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(178, 65)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Please contact your Example Software Dealer" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "or" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "E-mail: support@examplesoftware.example" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Tel.No:  " & _
    "+27 (0)21 555 0100" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "www.examplesoftware.example"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.lblUpdateAvail)
        Me.GroupBox6.Controls.Add(Me.lblVersionDate)
        Me.GroupBox6.Controls.Add(Me.btnDownloadUpdate)
        Me.GroupBox6.Controls.Add(Label3)
        Me.GroupBox6.Location = New System.Drawing.Point(275, 311)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(256, 115)
        Me.GroupBox6.TabIndex = 25
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Program Update"
        '
        'lblUpdateAvail
        '
        Me.lblUpdateAvail.BackColor = System.Drawing.Color.White
        Me.lblUpdateAvail.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblUpdateAvail.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblUpdateAvail.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUpdateAvail.ForeColor = System.Drawing.Color.Black
        Me.lblUpdateAvail.Location = New System.Drawing.Point(7, 38)
        Me.lblUpdateAvail.Name = "lblUpdateAvail"
        Me.lblUpdateAvail.Size = New System.Drawing.Size(240, 44)
        Me.lblUpdateAvail.TabIndex = 20
        Me.lblUpdateAvail.Text = "No Update Available"
        Me.lblUpdateAvail.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblUpdateAvail, "Click to refresh")
        '
        'lblVersionDate
        '
        Me.lblVersionDate.Location = New System.Drawing.Point(63, 16)
        Me.lblVersionDate.Name = "lblVersionDate"
        Me.lblVersionDate.Size = New System.Drawing.Size(184, 13)
        Me.lblVersionDate.TabIndex = 20
        Me.lblVersionDate.Text = "1 Jan 2000"
        '
        'btnDownloadUpdate
        '
        Me.btnDownloadUpdate.Location = New System.Drawing.Point(7, 85)
        Me.btnDownloadUpdate.Name = "btnDownloadUpdate"
        Me.btnDownloadUpdate.Size = New System.Drawing.Size(240, 24)
        Me.btnDownloadUpdate.TabIndex = 10
        Me.btnDownloadUpdate.Text = "Download Update"
        Me.btnDownloadUpdate.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.AutoScroll = True
        Me.TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage2.Controls.Add(Me.GroupBox8)
        Me.TabPage2.Controls.Add(Me.GroupBox7)
        Me.TabPage2.Controls.Add(Me.GroupBox1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(736, 454)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Settings"
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.lblAppDataFolder)
        Me.GroupBox8.Location = New System.Drawing.Point(375, 309)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(353, 40)
        Me.GroupBox8.TabIndex = 23
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "App Data Folder"
        '
        'lblAppDataFolder
        '
        Me.lblAppDataFolder.AutoSize = True
        Me.lblAppDataFolder.Location = New System.Drawing.Point(6, 20)
        Me.lblAppDataFolder.Name = "lblAppDataFolder"
        Me.lblAppDataFolder.Size = New System.Drawing.Size(84, 13)
        Me.lblAppDataFolder.TabIndex = 23
        Me.lblAppDataFolder.TabStop = True
        Me.lblAppDataFolder.Text = "App Data Folder"
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.lblDefaultDatabasePath)
        Me.GroupBox7.Location = New System.Drawing.Point(6, 309)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(353, 40)
        Me.GroupBox7.TabIndex = 22
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Default Database Path"
        '
        'lblDefaultDatabasePath
        '
        Me.lblDefaultDatabasePath.AutoSize = True
        Me.lblDefaultDatabasePath.Location = New System.Drawing.Point(6, 20)
        Me.lblDefaultDatabasePath.Name = "lblDefaultDatabasePath"
        Me.lblDefaultDatabasePath.Size = New System.Drawing.Size(109, 13)
        Me.lblDefaultDatabasePath.TabIndex = 23
        Me.lblDefaultDatabasePath.TabStop = True
        Me.lblDefaultDatabasePath.Text = "DefaultDatabasePath"
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage3.Controls.Add(Me.btnDBUpgrade)
        Me.TabPage3.Controls.Add(Me.btnDemoTask)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(736, 454)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Information"
        '
        'tmrBacklog
        '
        Me.tmrBacklog.Enabled = True
        Me.tmrBacklog.Interval = 1000
        '
        'btnAddBackupLocationCustom
        '
        Me.btnAddBackupLocationCustom.Location = New System.Drawing.Point(545, 266)
        Me.btnAddBackupLocationCustom.Name = "btnAddBackupLocationCustom"
        Me.btnAddBackupLocationCustom.Size = New System.Drawing.Size(170, 23)
        Me.btnAddBackupLocationCustom.TabIndex = 24
        Me.btnAddBackupLocationCustom.Text = "Add Backup Location - Custom"
        Me.btnAddBackupLocationCustom.UseVisualStyleBackColor = True
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(744, 480)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.TabControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SI Backend Control Panel"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ServerDatabaseBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.bsBackupSettings, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LocationsDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LocationsBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenu_BackupLocations.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.ServerLicenseBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents ServerDatabaseBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents ServerLicenseBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents lStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents fNewCompanyName As System.Windows.Forms.TextBox
    Friend WithEvents btnNewCompany As System.Windows.Forms.Button
    Friend WithEvents btnDemoTask As System.Windows.Forms.Button
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents DetachDatabaseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnAttachDatabase As System.Windows.Forms.Button
    Friend WithEvents btnDBUpgrade As System.Windows.Forms.Button
    Friend WithEvents btnBackupAll As System.Windows.Forms.Button
    Friend WithEvents bsBackupSettings As System.Windows.Forms.BindingSource
    Friend WithEvents Backuptime1DateTimePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents Backuptime2DateTimePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents Backups2keepTextBox As System.Windows.Forms.TextBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents LocationsBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents LocationsDataGridView As System.Windows.Forms.DataGridView
    Friend WithEvents btnAddBackupLocation As System.Windows.Forms.Button
    Friend WithEvents ContextMenu_BackupLocations As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents RemoveThisBackupLocationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnRestoreBackup As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents StatusLabel1 As System.Windows.Forms.Label
    Friend WithEvents ComputersLabel1 As System.Windows.Forms.Label
    Friend WithEvents CompaniesLabel1 As System.Windows.Forms.Label
    Friend WithEvents ExpiresLabel1 As System.Windows.Forms.Label
    Friend WithEvents StopLight1 As BackendUI.StopLight
    Friend WithEvents btnRenew As System.Windows.Forms.Button
    Friend WithEvents VariantStrLabel1 As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents btnDownloadUpdate As System.Windows.Forms.Button
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents lblVersionDate As System.Windows.Forms.Label
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents lblDefaultDatabasePath As System.Windows.Forms.LinkLabel
    Friend WithEvents lblUpdateAvail As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents LastbackupLabel1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents lblAppDataFolder As System.Windows.Forms.LinkLabel
    Friend WithEvents tmrBacklog As System.Windows.Forms.Timer
    Friend WithEvents btnMonitor As System.Windows.Forms.Button
    Friend WithEvents DatabaseName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DescriptionDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DatabasePath As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Status As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TransactionBacklog As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ActiveUsers As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DatabaseMaintenanceSweepToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RestoreBackupToThisDatabaseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnActivateRetail As System.Windows.Forms.Button
    Friend WithEvents btnBuyNow As System.Windows.Forms.Button
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BackupThisDatabaseWithoutDocumentsImagesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents WithImages As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Compress As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents NewestOnly As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents btnAddBackupLocationCustom As System.Windows.Forms.Button

End Class
