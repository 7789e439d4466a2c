<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class svr50060SocketNew
    Inherits smartScreenBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(svr50060SocketNew))
        Me.pnlMain = New DevExpress.XtraEditors.PanelControl()
        Me.btnOpenStartupDirectory = New DevExpress.XtraEditors.SimpleButton()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        Me.lbLog = New DevExpress.XtraEditors.ListBoxControl()
        Me.txtShortcutFilePath = New DevExpress.XtraEditors.ButtonEdit()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.chkIsCreateShortcut = New DevExpress.XtraEditors.CheckEdit()
        Me.chkIsCreateStartup = New DevExpress.XtraEditors.CheckEdit()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.txtSocketFolderName = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.txtPortNumberTo = New DevExpress.XtraEditors.SpinEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.txtPortNumberFrom = New DevExpress.XtraEditors.SpinEdit()
        Me.LabelControl8 = New DevExpress.XtraEditors.LabelControl()
        Me.txtDataFilePath = New DevExpress.XtraEditors.ButtonEdit()
        Me.btnExit = New DevExpress.XtraEditors.SimpleButton()
        Me.pbarRestore = New DevExpress.XtraEditors.ProgressBarControl()
        Me.lblConnectStatus2 = New DevExpress.XtraEditors.LabelControl()
        Me.btnCreateSocket = New DevExpress.XtraEditors.SimpleButton()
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
        CType(Me.lbLog, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtShortcutFilePath.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIsCreateShortcut.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIsCreateStartup.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSocketFolderName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPortNumberTo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPortNumberFrom.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDataFilePath.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbarRestore.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsMaster, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtConnectionMaster, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtConnectionDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlMain
        '
        Me.pnlMain.Controls.Add(Me.btnOpenStartupDirectory)
        Me.pnlMain.Controls.Add(Me.LabelControl6)
        Me.pnlMain.Controls.Add(Me.lbLog)
        Me.pnlMain.Controls.Add(Me.txtShortcutFilePath)
        Me.pnlMain.Controls.Add(Me.LabelControl5)
        Me.pnlMain.Controls.Add(Me.chkIsCreateShortcut)
        Me.pnlMain.Controls.Add(Me.chkIsCreateStartup)
        Me.pnlMain.Controls.Add(Me.LabelControl4)
        Me.pnlMain.Controls.Add(Me.txtSocketFolderName)
        Me.pnlMain.Controls.Add(Me.LabelControl3)
        Me.pnlMain.Controls.Add(Me.LabelControl2)
        Me.pnlMain.Controls.Add(Me.txtPortNumberTo)
        Me.pnlMain.Controls.Add(Me.LabelControl1)
        Me.pnlMain.Controls.Add(Me.txtPortNumberFrom)
        Me.pnlMain.Controls.Add(Me.LabelControl8)
        Me.pnlMain.Controls.Add(Me.txtDataFilePath)
        Me.pnlMain.Controls.Add(Me.btnExit)
        Me.pnlMain.Controls.Add(Me.pbarRestore)
        Me.pnlMain.Controls.Add(Me.lblConnectStatus2)
        Me.pnlMain.Controls.Add(Me.btnCreateSocket)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 0)
        Me.pnlMain.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(894, 660)
        Me.pnlMain.TabIndex = 1
        '
        'btnOpenStartupDirectory
        '
        Me.btnOpenStartupDirectory.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnOpenStartupDirectory.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.btnOpenStartupDirectory.Appearance.Options.UseFont = True
        Me.btnOpenStartupDirectory.ImageOptions.Image = CType(resources.GetObject("btnOpenStartupDirectory.ImageOptions.Image"), System.Drawing.Image)
        Me.btnOpenStartupDirectory.Location = New System.Drawing.Point(38, 548)
        Me.btnOpenStartupDirectory.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnOpenStartupDirectory.Name = "btnOpenStartupDirectory"
        Me.btnOpenStartupDirectory.Size = New System.Drawing.Size(251, 84)
        Me.btnOpenStartupDirectory.TabIndex = 142
        Me.btnOpenStartupDirectory.Text = "Open Startup Directory"
        Me.btnOpenStartupDirectory.ToolTip = "click to open startup directory"
        Me.btnOpenStartupDirectory.ToolTipIconType = DevExpress.Utils.ToolTipIconType.Information
        Me.btnOpenStartupDirectory.ToolTipTitle = "Open startup directory"
        '
        'LabelControl6
        '
        Me.LabelControl6.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.LabelControl6.Appearance.Options.UseFont = True
        Me.LabelControl6.Location = New System.Drawing.Point(38, 345)
        Me.LabelControl6.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(129, 24)
        Me.LabelControl6.TabIndex = 141
        Me.LabelControl6.Text = "Process Status"
        '
        'lbLog
        '
        Me.lbLog.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lbLog.Appearance.BackColor = System.Drawing.Color.LightGray
        Me.lbLog.Appearance.Options.UseBackColor = True
        Me.lbLog.Location = New System.Drawing.Point(244, 348)
        Me.lbLog.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lbLog.Name = "lbLog"
        Me.lbLog.Size = New System.Drawing.Size(616, 134)
        Me.lbLog.TabIndex = 140
        '
        'txtShortcutFilePath
        '
        Me.txtShortcutFilePath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtShortcutFilePath.EditValue = "C:\EldeNix"
        Me.txtShortcutFilePath.Location = New System.Drawing.Point(244, 297)
        Me.txtShortcutFilePath.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtShortcutFilePath.Name = "txtShortcutFilePath"
        Me.txtShortcutFilePath.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.txtShortcutFilePath.Properties.Appearance.Options.UseFont = True
        Me.txtShortcutFilePath.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.txtShortcutFilePath.Properties.ReadOnly = True
        Me.txtShortcutFilePath.Size = New System.Drawing.Size(616, 30)
        Me.txtShortcutFilePath.TabIndex = 6
        '
        'LabelControl5
        '
        Me.LabelControl5.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.LabelControl5.Appearance.Options.UseFont = True
        Me.LabelControl5.Location = New System.Drawing.Point(38, 300)
        Me.LabelControl5.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(161, 24)
        Me.LabelControl5.TabIndex = 139
        Me.LabelControl5.Text = "Shortcut Directory"
        '
        'chkIsCreateShortcut
        '
        Me.chkIsCreateShortcut.EditValue = True
        Me.chkIsCreateShortcut.Location = New System.Drawing.Point(241, 257)
        Me.chkIsCreateShortcut.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkIsCreateShortcut.Name = "chkIsCreateShortcut"
        Me.chkIsCreateShortcut.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.chkIsCreateShortcut.Properties.Appearance.Options.UseFont = True
        Me.chkIsCreateShortcut.Properties.Caption = "Create shortcut?"
        Me.chkIsCreateShortcut.Size = New System.Drawing.Size(175, 28)
        Me.chkIsCreateShortcut.TabIndex = 5
        '
        'chkIsCreateStartup
        '
        Me.chkIsCreateStartup.EditValue = True
        Me.chkIsCreateStartup.Location = New System.Drawing.Point(241, 213)
        Me.chkIsCreateStartup.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkIsCreateStartup.Name = "chkIsCreateStartup"
        Me.chkIsCreateStartup.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.chkIsCreateStartup.Properties.Appearance.Options.UseFont = True
        Me.chkIsCreateStartup.Properties.Caption = "Add to startup? (Start socket service automatically when windows start)"
        Me.chkIsCreateStartup.Size = New System.Drawing.Size(618, 28)
        Me.chkIsCreateStartup.TabIndex = 4
        '
        'LabelControl4
        '
        Me.LabelControl4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelControl4.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.LabelControl4.Appearance.Options.UseFont = True
        Me.LabelControl4.Location = New System.Drawing.Point(734, 165)
        Me.LabelControl4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(133, 24)
        Me.LabelControl4.TabIndex = 136
        Me.LabelControl4.Text = "+ Port Number"
        '
        'txtSocketFolderName
        '
        Me.txtSocketFolderName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSocketFolderName.EditValue = "DynaMod Server Socket"
        Me.txtSocketFolderName.Location = New System.Drawing.Point(244, 161)
        Me.txtSocketFolderName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtSocketFolderName.Name = "txtSocketFolderName"
        Me.txtSocketFolderName.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.txtSocketFolderName.Properties.Appearance.Options.UseFont = True
        Me.txtSocketFolderName.Size = New System.Drawing.Size(483, 30)
        Me.txtSocketFolderName.TabIndex = 3
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.LabelControl3.Appearance.Options.UseFont = True
        Me.LabelControl3.Location = New System.Drawing.Point(38, 165)
        Me.LabelControl3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(194, 24)
        Me.LabelControl3.TabIndex = 134
        Me.LabelControl3.Text = "Socket Name (Folder)"
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.Location = New System.Drawing.Point(376, 102)
        Me.LabelControl2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(18, 24)
        Me.LabelControl2.TabIndex = 133
        Me.LabelControl2.Text = "to"
        '
        'txtPortNumberTo
        '
        Me.txtPortNumberTo.EditValue = New Decimal(New Integer() {8000, 0, 0, 0})
        Me.txtPortNumberTo.Location = New System.Drawing.Point(409, 98)
        Me.txtPortNumberTo.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtPortNumberTo.Name = "txtPortNumberTo"
        Me.txtPortNumberTo.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.txtPortNumberTo.Properties.Appearance.Options.UseFont = True
        Me.txtPortNumberTo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.txtPortNumberTo.Properties.IsFloatValue = False
        Me.txtPortNumberTo.Properties.Mask.EditMask = "N00"
        Me.txtPortNumberTo.Properties.MaxValue = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.txtPortNumberTo.Size = New System.Drawing.Size(117, 30)
        Me.txtPortNumberTo.TabIndex = 2
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Location = New System.Drawing.Point(38, 102)
        Me.LabelControl1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(174, 24)
        Me.LabelControl1.TabIndex = 131
        Me.LabelControl1.Text = "Port Number Range"
        '
        'txtPortNumberFrom
        '
        Me.txtPortNumberFrom.EditValue = New Decimal(New Integer() {8000, 0, 0, 0})
        Me.txtPortNumberFrom.Location = New System.Drawing.Point(244, 98)
        Me.txtPortNumberFrom.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtPortNumberFrom.Name = "txtPortNumberFrom"
        Me.txtPortNumberFrom.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.txtPortNumberFrom.Properties.Appearance.Options.UseFont = True
        Me.txtPortNumberFrom.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.txtPortNumberFrom.Properties.IsFloatValue = False
        Me.txtPortNumberFrom.Properties.Mask.EditMask = "N00"
        Me.txtPortNumberFrom.Properties.MaxValue = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.txtPortNumberFrom.Size = New System.Drawing.Size(117, 30)
        Me.txtPortNumberFrom.TabIndex = 1
        '
        'LabelControl8
        '
        Me.LabelControl8.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.LabelControl8.Appearance.Options.UseFont = True
        Me.LabelControl8.Location = New System.Drawing.Point(38, 39)
        Me.LabelControl8.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LabelControl8.Name = "LabelControl8"
        Me.LabelControl8.Size = New System.Drawing.Size(209, 24)
        Me.LabelControl8.TabIndex = 129
        Me.LabelControl8.Text = "Create Socket to Folder"
        '
        'txtDataFilePath
        '
        Me.txtDataFilePath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDataFilePath.EditValue = "C:\EldeNix"
        Me.txtDataFilePath.Location = New System.Drawing.Point(244, 36)
        Me.txtDataFilePath.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtDataFilePath.Name = "txtDataFilePath"
        Me.txtDataFilePath.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.txtDataFilePath.Properties.Appearance.Options.UseFont = True
        Me.txtDataFilePath.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.txtDataFilePath.Properties.ReadOnly = True
        Me.txtDataFilePath.Size = New System.Drawing.Size(616, 30)
        Me.txtDataFilePath.TabIndex = 0
        '
        'btnExit
        '
        Me.btnExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExit.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.btnExit.Appearance.Options.UseFont = True
        Me.btnExit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnExit.ImageOptions.Image = CType(resources.GetObject("btnExit.ImageOptions.Image"), System.Drawing.Image)
        Me.btnExit.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnExit.Location = New System.Drawing.Point(772, 548)
        Me.btnExit.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(87, 84)
        Me.btnExit.TabIndex = 8
        Me.btnExit.Text = "Exit"
        '
        'pbarRestore
        '
        Me.pbarRestore.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbarRestore.Location = New System.Drawing.Point(38, 518)
        Me.pbarRestore.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pbarRestore.Name = "pbarRestore"
        Me.pbarRestore.Properties.ShowTitle = True
        Me.pbarRestore.Size = New System.Drawing.Size(821, 22)
        Me.pbarRestore.TabIndex = 127
        '
        'lblConnectStatus2
        '
        Me.lblConnectStatus2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblConnectStatus2.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblConnectStatus2.Appearance.ForeColor = System.Drawing.Color.Maroon
        Me.lblConnectStatus2.Appearance.Options.UseFont = True
        Me.lblConnectStatus2.Appearance.Options.UseForeColor = True
        Me.lblConnectStatus2.Location = New System.Drawing.Point(38, 495)
        Me.lblConnectStatus2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lblConnectStatus2.Name = "lblConnectStatus2"
        Me.lblConnectStatus2.Size = New System.Drawing.Size(64, 17)
        Me.lblConnectStatus2.TabIndex = 125
        Me.lblConnectStatus2.Text = "Message:"
        '
        'btnCreateSocket
        '
        Me.btnCreateSocket.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCreateSocket.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.btnCreateSocket.Appearance.Options.UseFont = True
        Me.btnCreateSocket.ImageOptions.Image = CType(resources.GetObject("btnCreateSocket.ImageOptions.Image"), System.Drawing.Image)
        Me.btnCreateSocket.Location = New System.Drawing.Point(409, 548)
        Me.btnCreateSocket.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnCreateSocket.Name = "btnCreateSocket"
        Me.btnCreateSocket.Size = New System.Drawing.Size(335, 84)
        Me.btnCreateSocket.TabIndex = 7
        Me.btnCreateSocket.Text = "Create DynaMod Socket Now"
        Me.btnCreateSocket.ToolTip = "Install Database Now"
        Me.btnCreateSocket.ToolTipIconType = DevExpress.Utils.ToolTipIconType.Information
        Me.btnCreateSocket.ToolTipTitle = "Create DynaMod Server Socket"
        '
        'oDlgSelectDBBackupFile
        '
        Me.oDlgSelectDBBackupFile.DefaultExt = "bak"
        Me.oDlgSelectDBBackupFile.FileName = "CyraVik.bak"
        Me.oDlgSelectDBBackupFile.Filter = "CyraVik Backup File|*.bak;"
        '
        'fbDlg
        '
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
        'svr50060SocketNew
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnExit
        Me.ClientSize = New System.Drawing.Size(894, 660)
        Me.Controls.Add(Me.pnlMain)
        Me.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.MinimizeBox = False
        Me.Name = "svr50060SocketNew"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Create New DynaMod Socket"
        CType(Me.pnlMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMain.ResumeLayout(False)
        Me.pnlMain.PerformLayout()
        CType(Me.lbLog, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtShortcutFilePath.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIsCreateShortcut.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIsCreateStartup.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSocketFolderName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPortNumberTo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPortNumberFrom.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDataFilePath.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbarRestore.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsMaster, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtConnectionMaster, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtConnectionDetail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
