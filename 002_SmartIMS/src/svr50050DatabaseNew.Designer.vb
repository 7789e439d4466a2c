<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class svr50050DatabaseNew
    Inherits SmartIMS.smartScreenBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(svr50050DatabaseNew))
        Dim SerializableAppearanceObject1 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Me.pnlMain = New DevExpress.XtraEditors.PanelControl()
        Me.GroupControl2 = New DevExpress.XtraEditors.GroupControl()
        Me.txtAliasName = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.txtAliasDescription = New DevExpress.XtraEditors.TextEdit()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.LabelControl12 = New DevExpress.XtraEditors.LabelControl()
        Me.txtUserName = New DevExpress.XtraEditors.TextEdit()
        Me.txtPassword = New DevExpress.XtraEditors.TextEdit()
        Me.txtConnectionString = New DevExpress.XtraEditors.TextEdit()
        Me.cboDatabaseName = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.chkIntegratedSecurity = New DevExpress.XtraEditors.CheckEdit()
        Me.cboSQLServerInstanceName = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl14 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl15 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl16 = New DevExpress.XtraEditors.LabelControl()
        Me.btnTestDatabaseConnection = New DevExpress.XtraEditors.SimpleButton()
        Me.btnExit = New DevExpress.XtraEditors.SimpleButton()
        Me.pbarRestore = New DevExpress.XtraEditors.ProgressBarControl()
        Me.gcDatabase = New DevExpress.XtraEditors.GroupControl()
        Me.txtDataFilePath = New DevExpress.XtraEditors.ButtonEdit()
        Me.LabelControl8 = New DevExpress.XtraEditors.LabelControl()
        Me.txtRestoreAsDBName = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        Me.txtSourceFile = New DevExpress.XtraEditors.ButtonEdit()
        Me.lblConnectStatus2 = New DevExpress.XtraEditors.LabelControl()
        Me.btnSaveStep2Setting = New DevExpress.XtraEditors.SimpleButton()
        Me.oDlgSelectDBBackupFile = New System.Windows.Forms.OpenFileDialog()
        Me.fbDlg = New System.Windows.Forms.FolderBrowserDialog()
        Me.dsMaster = New System.Data.DataSet()
        Me.dtConnectionMaster = New System.Data.DataTable()
        Me.DataColumn1 = New System.Data.DataColumn()
        Me.DataColumn2 = New System.Data.DataColumn()
        Me.DataColumn3 = New System.Data.DataColumn()
        Me.DataColumn4 = New System.Data.DataColumn()
        Me.DataColumn5 = New System.Data.DataColumn()
        Me.dtConnectionDetail = New System.Data.DataTable()
        Me.DataColumn6 = New System.Data.DataColumn()
        Me.DataColumn7 = New System.Data.DataColumn()
        Me.DataColumn8 = New System.Data.DataColumn()
        Me.DataColumn9 = New System.Data.DataColumn()
        Me.DataColumn10 = New System.Data.DataColumn()
        CType(Me.pnlMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMain.SuspendLayout()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl2.SuspendLayout()
        CType(Me.txtAliasName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAliasDescription.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.txtUserName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPassword.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtConnectionString.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboDatabaseName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIntegratedSecurity.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSQLServerInstanceName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbarRestore.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gcDatabase, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gcDatabase.SuspendLayout()
        CType(Me.txtDataFilePath.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRestoreAsDBName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSourceFile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsMaster, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtConnectionMaster, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtConnectionDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlMain
        '
        Me.pnlMain.Controls.Add(Me.GroupControl2)
        Me.pnlMain.Controls.Add(Me.GroupControl1)
        Me.pnlMain.Controls.Add(Me.btnExit)
        Me.pnlMain.Controls.Add(Me.pbarRestore)
        Me.pnlMain.Controls.Add(Me.gcDatabase)
        Me.pnlMain.Controls.Add(Me.lblConnectStatus2)
        Me.pnlMain.Controls.Add(Me.btnSaveStep2Setting)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 0)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(722, 536)
        Me.pnlMain.TabIndex = 1
        '
        'GroupControl2
        '
        Me.GroupControl2.Controls.Add(Me.txtAliasName)
        Me.GroupControl2.Controls.Add(Me.LabelControl2)
        Me.GroupControl2.Controls.Add(Me.LabelControl1)
        Me.GroupControl2.Controls.Add(Me.txtAliasDescription)
        Me.GroupControl2.Location = New System.Drawing.Point(50, 190)
        Me.GroupControl2.Name = "GroupControl2"
        Me.GroupControl2.Size = New System.Drawing.Size(624, 72)
        Me.GroupControl2.TabIndex = 1
        Me.GroupControl2.Text = "Step 2. Connection Alias Name"
        '
        'txtAliasName
        '
        Me.txtAliasName.EditValue = "DynaMod"
        Me.txtAliasName.Location = New System.Drawing.Point(204, 21)
        Me.txtAliasName.Name = "txtAliasName"
        Me.txtAliasName.Properties.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtAliasName.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.txtAliasName.Properties.Appearance.Options.UseBackColor = True
        Me.txtAliasName.Properties.Appearance.Options.UseFont = True
        Me.txtAliasName.Size = New System.Drawing.Size(187, 20)
        Me.txtAliasName.TabIndex = 0
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(21, 50)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(53, 13)
        Me.LabelControl2.TabIndex = 125
        Me.LabelControl2.Text = "Description"
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(21, 24)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(27, 13)
        Me.LabelControl1.TabIndex = 124
        Me.LabelControl1.Text = "Name"
        '
        'txtAliasDescription
        '
        Me.txtAliasDescription.Location = New System.Drawing.Point(204, 47)
        Me.txtAliasDescription.Name = "txtAliasDescription"
        Me.txtAliasDescription.Size = New System.Drawing.Size(384, 20)
        Me.txtAliasDescription.TabIndex = 1
        '
        'GroupControl1
        '
        Me.GroupControl1.Controls.Add(Me.LabelControl12)
        Me.GroupControl1.Controls.Add(Me.txtUserName)
        Me.GroupControl1.Controls.Add(Me.txtPassword)
        Me.GroupControl1.Controls.Add(Me.txtConnectionString)
        Me.GroupControl1.Controls.Add(Me.cboDatabaseName)
        Me.GroupControl1.Controls.Add(Me.chkIntegratedSecurity)
        Me.GroupControl1.Controls.Add(Me.cboSQLServerInstanceName)
        Me.GroupControl1.Controls.Add(Me.LabelControl14)
        Me.GroupControl1.Controls.Add(Me.LabelControl15)
        Me.GroupControl1.Controls.Add(Me.LabelControl16)
        Me.GroupControl1.Controls.Add(Me.btnTestDatabaseConnection)
        Me.GroupControl1.Location = New System.Drawing.Point(50, 5)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(624, 179)
        Me.GroupControl1.TabIndex = 0
        Me.GroupControl1.Text = "Step 1. Database Engine Connection"
        '
        'LabelControl12
        '
        Me.LabelControl12.Location = New System.Drawing.Point(21, 41)
        Me.LabelControl12.Name = "LabelControl12"
        Me.LabelControl12.Size = New System.Drawing.Size(164, 13)
        Me.LabelControl12.TabIndex = 124
        Me.LabelControl12.Text = "SQL Server Engine Instance Name"
        '
        'txtUserName
        '
        Me.txtUserName.Location = New System.Drawing.Point(202, 96)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(188, 20)
        Me.txtUserName.TabIndex = 2
        Me.txtUserName.ToolTip = "Database user name. Eg: sa"
        Me.txtUserName.ToolTipIconType = DevExpress.Utils.ToolTipIconType.Information
        Me.txtUserName.ToolTipTitle = "User Name"
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(203, 123)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Properties.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(187, 20)
        Me.txtPassword.TabIndex = 3
        Me.txtPassword.ToolTip = "Password to login the SQL Server engine instance when configured as Mixed Mode."
        Me.txtPassword.ToolTipIconType = DevExpress.Utils.ToolTipIconType.Information
        Me.txtPassword.ToolTipTitle = "Password"
        '
        'txtConnectionString
        '
        Me.txtConnectionString.Location = New System.Drawing.Point(411, 38)
        Me.txtConnectionString.Name = "txtConnectionString"
        Me.txtConnectionString.Properties.ReadOnly = True
        Me.txtConnectionString.Size = New System.Drawing.Size(177, 20)
        Me.txtConnectionString.TabIndex = 122
        Me.txtConnectionString.Visible = False
        '
        'cboDatabaseName
        '
        Me.cboDatabaseName.Location = New System.Drawing.Point(202, 68)
        Me.cboDatabaseName.Name = "cboDatabaseName"
        Me.cboDatabaseName.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboDatabaseName.Size = New System.Drawing.Size(189, 20)
        Me.cboDatabaseName.TabIndex = 1
        Me.cboDatabaseName.ToolTip = "POS database name for selected SQL Server Engine Instance Name. Eg: master"
        Me.cboDatabaseName.ToolTipIconType = DevExpress.Utils.ToolTipIconType.Information
        Me.cboDatabaseName.ToolTipTitle = "Database Name"
        '
        'chkIntegratedSecurity
        '
        Me.chkIntegratedSecurity.EditValue = "Y"
        Me.chkIntegratedSecurity.Location = New System.Drawing.Point(202, 148)
        Me.chkIntegratedSecurity.Name = "chkIntegratedSecurity"
        Me.chkIntegratedSecurity.Properties.Caption = "Integrated Security"
        Me.chkIntegratedSecurity.Properties.ValueChecked = "Y"
        Me.chkIntegratedSecurity.Properties.ValueUnchecked = "N"
        Me.chkIntegratedSecurity.Size = New System.Drawing.Size(189, 19)
        Me.chkIntegratedSecurity.TabIndex = 4
        Me.chkIntegratedSecurity.ToolTip = "Checked to login SQL Server instance with integrated security. If checked, no use" & _
    "r name and password needed."
        Me.chkIntegratedSecurity.ToolTipIconType = DevExpress.Utils.ToolTipIconType.Information
        Me.chkIntegratedSecurity.ToolTipTitle = "Integrated Security"
        '
        'cboSQLServerInstanceName
        '
        Me.cboSQLServerInstanceName.Location = New System.Drawing.Point(202, 39)
        Me.cboSQLServerInstanceName.Name = "cboSQLServerInstanceName"
        Me.cboSQLServerInstanceName.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboSQLServerInstanceName.Size = New System.Drawing.Size(188, 20)
        Me.cboSQLServerInstanceName.TabIndex = 0
        Me.cboSQLServerInstanceName.ToolTip = "The installed instance name. Usually will be .\Smart or localhost\sqlexpress."
        Me.cboSQLServerInstanceName.ToolTipIconType = DevExpress.Utils.ToolTipIconType.Information
        Me.cboSQLServerInstanceName.ToolTipTitle = "SQL Server Engine Instance Name"
        '
        'LabelControl14
        '
        Me.LabelControl14.Location = New System.Drawing.Point(21, 71)
        Me.LabelControl14.Name = "LabelControl14"
        Me.LabelControl14.Size = New System.Drawing.Size(76, 13)
        Me.LabelControl14.TabIndex = 120
        Me.LabelControl14.Text = "Database Name"
        '
        'LabelControl15
        '
        Me.LabelControl15.Location = New System.Drawing.Point(21, 100)
        Me.LabelControl15.Name = "LabelControl15"
        Me.LabelControl15.Size = New System.Drawing.Size(52, 13)
        Me.LabelControl15.TabIndex = 121
        Me.LabelControl15.Text = "User Name"
        '
        'LabelControl16
        '
        Me.LabelControl16.Location = New System.Drawing.Point(21, 126)
        Me.LabelControl16.Name = "LabelControl16"
        Me.LabelControl16.Size = New System.Drawing.Size(46, 13)
        Me.LabelControl16.TabIndex = 123
        Me.LabelControl16.Text = "Password"
        '
        'btnTestDatabaseConnection
        '
        Me.btnTestDatabaseConnection.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.btnTestDatabaseConnection.Appearance.Options.UseFont = True
        Me.btnTestDatabaseConnection.Image = CType(resources.GetObject("btnTestDatabaseConnection.Image"), System.Drawing.Image)
        Me.btnTestDatabaseConnection.Location = New System.Drawing.Point(411, 88)
        Me.btnTestDatabaseConnection.Name = "btnTestDatabaseConnection"
        Me.btnTestDatabaseConnection.Size = New System.Drawing.Size(189, 58)
        Me.btnTestDatabaseConnection.TabIndex = 118
        Me.btnTestDatabaseConnection.Text = "Test Connection"
        Me.btnTestDatabaseConnection.ToolTip = "Press to test whether is able to connect to master Database"
        Me.btnTestDatabaseConnection.ToolTipIconType = DevExpress.Utils.ToolTipIconType.Information
        Me.btnTestDatabaseConnection.ToolTipTitle = "Test Connection"
        '
        'btnExit
        '
        Me.btnExit.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.btnExit.Appearance.Options.UseFont = True
        Me.btnExit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnExit.Image = CType(resources.GetObject("btnExit.Image"), System.Drawing.Image)
        Me.btnExit.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnExit.Location = New System.Drawing.Point(599, 446)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(75, 68)
        Me.btnExit.TabIndex = 7
        Me.btnExit.Text = "Exit"
        '
        'pbarRestore
        '
        Me.pbarRestore.Location = New System.Drawing.Point(50, 420)
        Me.pbarRestore.Name = "pbarRestore"
        Me.pbarRestore.Properties.ShowTitle = True
        Me.pbarRestore.Size = New System.Drawing.Size(624, 18)
        Me.pbarRestore.TabIndex = 127
        '
        'gcDatabase
        '
        Me.gcDatabase.Controls.Add(Me.txtDataFilePath)
        Me.gcDatabase.Controls.Add(Me.LabelControl8)
        Me.gcDatabase.Controls.Add(Me.txtRestoreAsDBName)
        Me.gcDatabase.Controls.Add(Me.LabelControl7)
        Me.gcDatabase.Controls.Add(Me.LabelControl6)
        Me.gcDatabase.Controls.Add(Me.txtSourceFile)
        Me.gcDatabase.Location = New System.Drawing.Point(50, 268)
        Me.gcDatabase.Name = "gcDatabase"
        Me.gcDatabase.Size = New System.Drawing.Size(624, 119)
        Me.gcDatabase.TabIndex = 2
        Me.gcDatabase.Text = "Step 3. Database Installation Parameter"
        '
        'txtDataFilePath
        '
        Me.txtDataFilePath.EditValue = "C:\EldeNix\DynaMod\DynaModData"
        Me.txtDataFilePath.Location = New System.Drawing.Point(202, 90)
        Me.txtDataFilePath.Name = "txtDataFilePath"
        Me.txtDataFilePath.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.txtDataFilePath.Properties.ReadOnly = True
        Me.txtDataFilePath.Size = New System.Drawing.Size(386, 20)
        Me.txtDataFilePath.TabIndex = 2
        '
        'LabelControl8
        '
        Me.LabelControl8.Location = New System.Drawing.Point(21, 93)
        Me.LabelControl8.Name = "LabelControl8"
        Me.LabelControl8.Size = New System.Drawing.Size(136, 13)
        Me.LabelControl8.TabIndex = 4
        Me.LabelControl8.Text = "Install Database to Folder..."
        '
        'txtRestoreAsDBName
        '
        Me.txtRestoreAsDBName.EditValue = "DynaMod"
        Me.txtRestoreAsDBName.Location = New System.Drawing.Point(202, 56)
        Me.txtRestoreAsDBName.Name = "txtRestoreAsDBName"
        Me.txtRestoreAsDBName.Properties.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtRestoreAsDBName.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.txtRestoreAsDBName.Properties.Appearance.Options.UseBackColor = True
        Me.txtRestoreAsDBName.Properties.Appearance.Options.UseFont = True
        Me.txtRestoreAsDBName.Size = New System.Drawing.Size(386, 20)
        Me.txtRestoreAsDBName.TabIndex = 1
        '
        'LabelControl7
        '
        Me.LabelControl7.Location = New System.Drawing.Point(21, 59)
        Me.LabelControl7.Name = "LabelControl7"
        Me.LabelControl7.Size = New System.Drawing.Size(132, 13)
        Me.LabelControl7.TabIndex = 2
        Me.LabelControl7.Text = "Restore As Database Name"
        '
        'LabelControl6
        '
        Me.LabelControl6.Location = New System.Drawing.Point(21, 27)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(82, 13)
        Me.LabelControl6.TabIndex = 1
        Me.LabelControl6.Text = "Source File Name"
        '
        'txtSourceFile
        '
        Me.txtSourceFile.EditValue = "C:\EldeNix\DynaMod Server Socket\DynaMod_SQL2005.zip"
        Me.txtSourceFile.Location = New System.Drawing.Point(202, 24)
        Me.txtSourceFile.Name = "txtSourceFile"
        Me.txtSourceFile.Properties.Appearance.BackColor = System.Drawing.Color.Silver
        Me.txtSourceFile.Properties.Appearance.Options.UseBackColor = True
        Me.txtSourceFile.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "", -1, True, False, False, DevExpress.XtraEditors.ImageLocation.MiddleCenter, Nothing, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject1, "", Nothing, Nothing, True)})
        Me.txtSourceFile.Size = New System.Drawing.Size(386, 20)
        Me.txtSourceFile.TabIndex = 0
        '
        'lblConnectStatus2
        '
        Me.lblConnectStatus2.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblConnectStatus2.Appearance.ForeColor = System.Drawing.Color.Maroon
        Me.lblConnectStatus2.Location = New System.Drawing.Point(50, 401)
        Me.lblConnectStatus2.Name = "lblConnectStatus2"
        Me.lblConnectStatus2.Size = New System.Drawing.Size(53, 13)
        Me.lblConnectStatus2.TabIndex = 125
        Me.lblConnectStatus2.Text = "Message:"
        '
        'btnSaveStep2Setting
        '
        Me.btnSaveStep2Setting.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.btnSaveStep2Setting.Appearance.Options.UseFont = True
        Me.btnSaveStep2Setting.Image = CType(resources.GetObject("btnSaveStep2Setting.Image"), System.Drawing.Image)
        Me.btnSaveStep2Setting.Location = New System.Drawing.Point(281, 446)
        Me.btnSaveStep2Setting.Name = "btnSaveStep2Setting"
        Me.btnSaveStep2Setting.Size = New System.Drawing.Size(287, 68)
        Me.btnSaveStep2Setting.TabIndex = 6
        Me.btnSaveStep2Setting.Text = "Create DynaMod Database Now"
        Me.btnSaveStep2Setting.ToolTip = "Install Database Now"
        Me.btnSaveStep2Setting.ToolTipIconType = DevExpress.Utils.ToolTipIconType.Information
        Me.btnSaveStep2Setting.ToolTipTitle = "Create DynaMod Database"
        '
        'oDlgSelectDBBackupFile
        '
        Me.oDlgSelectDBBackupFile.DefaultExt = "bak"
        Me.oDlgSelectDBBackupFile.FileName = "ZenFlexGAF.bak"
        Me.oDlgSelectDBBackupFile.Filter = "ZenFlexGAF Backup File|*.bak;"
        '
        'dsMaster
        '
        Me.dsMaster.DataSetName = "ConnectionMaster"
        Me.dsMaster.Tables.AddRange(New System.Data.DataTable() {Me.dtConnectionMaster, Me.dtConnectionDetail})
        '
        'dtConnectionMaster
        '
        Me.dtConnectionMaster.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn1, Me.DataColumn2, Me.DataColumn3, Me.DataColumn4, Me.DataColumn5})
        Me.dtConnectionMaster.TableName = "ConnectionMaster"
        '
        'DataColumn1
        '
        Me.DataColumn1.Caption = "Pooling Enabled"
        Me.DataColumn1.ColumnName = "PoolingEnabled"
        '
        'DataColumn2
        '
        Me.DataColumn2.Caption = "Pooling Behavior"
        Me.DataColumn2.ColumnName = "PoolingBehavior"
        '
        'DataColumn3
        '
        Me.DataColumn3.Caption = "Max Pool Size"
        Me.DataColumn3.ColumnName = "MaxPoolSize"
        '
        'DataColumn4
        '
        Me.DataColumn4.Caption = "Wait Interval Seconds"
        Me.DataColumn4.ColumnName = "WaitIntervalSeconds"
        '
        'DataColumn5
        '
        Me.DataColumn5.Caption = "Pool Timeout Seconds"
        Me.DataColumn5.ColumnName = "PoolTimeoutSeconds"
        '
        'dtConnectionDetail
        '
        Me.dtConnectionDetail.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn6, Me.DataColumn7, Me.DataColumn8, Me.DataColumn9, Me.DataColumn10})
        Me.dtConnectionDetail.Constraints.AddRange(New System.Data.Constraint() {New System.Data.UniqueConstraint("Constraint1", New String() {"Name"}, False)})
        Me.dtConnectionDetail.TableName = "ConnectionDetail"
        '
        'DataColumn6
        '
        Me.DataColumn6.AllowDBNull = False
        Me.DataColumn6.ColumnName = "Name"
        '
        'DataColumn7
        '
        Me.DataColumn7.AllowDBNull = False
        Me.DataColumn7.Caption = "Connection String"
        Me.DataColumn7.ColumnName = "ConnectionString"
        '
        'DataColumn8
        '
        Me.DataColumn8.AllowDBNull = False
        Me.DataColumn8.ColumnName = "Default"
        Me.DataColumn8.DefaultValue = "False"
        '
        'DataColumn9
        '
        Me.DataColumn9.ColumnName = "Description"
        '
        'DataColumn10
        '
        Me.DataColumn10.AllowDBNull = False
        Me.DataColumn10.Caption = "Connection Type"
        Me.DataColumn10.ColumnName = "ConnectionType"
        Me.DataColumn10.DefaultValue = "MSSQL"
        '
        'svr50050DatabaseNew
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnExit
        Me.ClientSize = New System.Drawing.Size(722, 536)
        Me.Controls.Add(Me.pnlMain)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "svr50050DatabaseNew"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Create New DynaMod Database"
        CType(Me.pnlMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMain.ResumeLayout(False)
        Me.pnlMain.PerformLayout()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl2.ResumeLayout(False)
        Me.GroupControl2.PerformLayout()
        CType(Me.txtAliasName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAliasDescription.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        Me.GroupControl1.PerformLayout()
        CType(Me.txtUserName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPassword.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtConnectionString.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboDatabaseName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIntegratedSecurity.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSQLServerInstanceName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbarRestore.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gcDatabase, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gcDatabase.ResumeLayout(False)
        Me.gcDatabase.PerformLayout()
        CType(Me.txtDataFilePath.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRestoreAsDBName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSourceFile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsMaster, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtConnectionMaster, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtConnectionDetail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlMain As DevExpress.XtraEditors.PanelControl
    Friend WithEvents cboDatabaseName As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cboSQLServerInstanceName As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents lblConnectStatus2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl12 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnSaveStep2Setting As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnTestDatabaseConnection As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl16 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl15 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl14 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkIntegratedSecurity As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents txtConnectionString As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtPassword As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtUserName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents pbarRestore As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents gcDatabase As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txtDataFilePath As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents LabelControl8 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtRestoreAsDBName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtSourceFile As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents oDlgSelectDBBackupFile As System.Windows.Forms.OpenFileDialog
    Friend WithEvents fbDlg As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents btnExit As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents GroupControl2 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txtAliasDescription As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtAliasName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents dsMaster As System.Data.DataSet
    Friend WithEvents dtConnectionMaster As System.Data.DataTable
    Friend WithEvents DataColumn1 As System.Data.DataColumn
    Friend WithEvents DataColumn2 As System.Data.DataColumn
    Friend WithEvents DataColumn3 As System.Data.DataColumn
    Friend WithEvents DataColumn4 As System.Data.DataColumn
    Friend WithEvents DataColumn5 As System.Data.DataColumn
    Friend WithEvents dtConnectionDetail As System.Data.DataTable
    Friend WithEvents DataColumn6 As System.Data.DataColumn
    Friend WithEvents DataColumn7 As System.Data.DataColumn
    Friend WithEvents DataColumn8 As System.Data.DataColumn
    Friend WithEvents DataColumn9 As System.Data.DataColumn
    Friend WithEvents DataColumn10 As System.Data.DataColumn
End Class
