<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class svr50010CurrentConnectionStatus
    Inherits DevExpress.XtraEditors.XtraForm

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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(svr50010CurrentConnectionStatus))
        Dim EditorButtonImageOptions1 As DevExpress.XtraEditors.Controls.EditorButtonImageOptions = New DevExpress.XtraEditors.Controls.EditorButtonImageOptions()
        Dim SerializableAppearanceObject1 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject2 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject3 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject4 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim EditorButtonImageOptions2 As DevExpress.XtraEditors.Controls.EditorButtonImageOptions = New DevExpress.XtraEditors.Controls.EditorButtonImageOptions()
        Dim SerializableAppearanceObject5 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject6 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject7 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject8 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim EditorButtonImageOptions3 As DevExpress.XtraEditors.Controls.EditorButtonImageOptions = New DevExpress.XtraEditors.Controls.EditorButtonImageOptions()
        Dim SerializableAppearanceObject9 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject10 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject11 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject12 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim EditorButtonImageOptions4 As DevExpress.XtraEditors.Controls.EditorButtonImageOptions = New DevExpress.XtraEditors.Controls.EditorButtonImageOptions()
        Dim SerializableAppearanceObject13 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject14 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject15 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject16 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Me.lyctrlMaster = New DevExpress.XtraLayout.LayoutControl()
        Me.dtRestartTime = New DevExpress.XtraEditors.TimeEdit()
        Me.chkEnableRestart = New DevExpress.XtraEditors.CheckEdit()
        Me.chkIsEnableSSLConnection = New DevExpress.XtraEditors.CheckEdit()
        Me.chkIsBindToSerialKey = New DevExpress.XtraEditors.CheckEdit()
        Me.txtBindSerialKey = New DevExpress.XtraEditors.TextEdit()
        Me.txtSessionTimeoutSeconds = New DevExpress.XtraEditors.SpinEdit()
        Me.grdMaster = New DevExpress.XtraGrid.GridControl()
        Me.bsDetail = New System.Windows.Forms.BindingSource(Me.components)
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
        Me.gvMaster = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colConnectionString = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.btnedtConnectionString = New DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit()
        Me.colDefault = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemCheckEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.colDescription = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colConnectionType = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.txtPoolTimeoutSeconds = New DevExpress.XtraEditors.SpinEdit()
        Me.bsMaster = New System.Windows.Forms.BindingSource(Me.components)
        Me.txtWaitIntervalSeconds = New DevExpress.XtraEditors.SpinEdit()
        Me.txtPoolingEnabled = New DevExpress.XtraEditors.CheckEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.txtMaxPoolSize = New DevExpress.XtraEditors.SpinEdit()
        Me.txtPort = New DevExpress.XtraEditors.TextEdit()
        Me.txtPoolingBehavior = New DevExpress.XtraEditors.TextEdit()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.SimpleLabelItem1 = New DevExpress.XtraLayout.SimpleLabelItem()
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lcgSerial = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem12 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lcgSSLConnectionConfiguration = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lcgAutoRestart = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem13 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem14 = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.lyctrlMaster, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lyctrlMaster.SuspendLayout()
        CType(Me.dtRestartTime.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEnableRestart.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIsEnableSSLConnection.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIsBindToSerialKey.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBindSerialKey.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSessionTimeoutSeconds.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdMaster, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsMaster, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtConnectionMaster, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtConnectionDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvMaster, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnedtConnectionString, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPoolTimeoutSeconds.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsMaster, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtWaitIntervalSeconds.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPoolingEnabled.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMaxPoolSize.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPort.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPoolingBehavior.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SimpleLabelItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lcgSerial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lcgSSLConnectionConfiguration, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lcgAutoRestart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lyctrlMaster
        '
        Me.lyctrlMaster.Controls.Add(Me.dtRestartTime)
        Me.lyctrlMaster.Controls.Add(Me.chkEnableRestart)
        Me.lyctrlMaster.Controls.Add(Me.chkIsEnableSSLConnection)
        Me.lyctrlMaster.Controls.Add(Me.chkIsBindToSerialKey)
        Me.lyctrlMaster.Controls.Add(Me.txtBindSerialKey)
        Me.lyctrlMaster.Controls.Add(Me.txtSessionTimeoutSeconds)
        Me.lyctrlMaster.Controls.Add(Me.grdMaster)
        Me.lyctrlMaster.Controls.Add(Me.txtPoolTimeoutSeconds)
        Me.lyctrlMaster.Controls.Add(Me.txtWaitIntervalSeconds)
        Me.lyctrlMaster.Controls.Add(Me.txtPoolingEnabled)
        Me.lyctrlMaster.Controls.Add(Me.LabelControl2)
        Me.lyctrlMaster.Controls.Add(Me.txtMaxPoolSize)
        Me.lyctrlMaster.Controls.Add(Me.txtPort)
        Me.lyctrlMaster.Controls.Add(Me.txtPoolingBehavior)
        resources.ApplyResources(Me.lyctrlMaster, "lyctrlMaster")
        Me.lyctrlMaster.Name = "lyctrlMaster"
        Me.lyctrlMaster.Root = Me.LayoutControlGroup1
        '
        'dtRestartTime
        '
        resources.ApplyResources(Me.dtRestartTime, "dtRestartTime")
        Me.dtRestartTime.Name = "dtRestartTime"
        Me.dtRestartTime.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("dtRestartTime.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.dtRestartTime.StyleController = Me.lyctrlMaster
        '
        'chkEnableRestart
        '
        resources.ApplyResources(Me.chkEnableRestart, "chkEnableRestart")
        Me.chkEnableRestart.Name = "chkEnableRestart"
        Me.chkEnableRestart.Properties.Caption = resources.GetString("chkEnableRestart.Properties.Caption")
        Me.chkEnableRestart.StyleController = Me.lyctrlMaster
        '
        'chkIsEnableSSLConnection
        '
        resources.ApplyResources(Me.chkIsEnableSSLConnection, "chkIsEnableSSLConnection")
        Me.chkIsEnableSSLConnection.Name = "chkIsEnableSSLConnection"
        Me.chkIsEnableSSLConnection.Properties.Caption = resources.GetString("chkIsEnableSSLConnection.Properties.Caption")
        Me.chkIsEnableSSLConnection.Properties.ReadOnly = True
        Me.chkIsEnableSSLConnection.Properties.ValueChecked = "Y"
        Me.chkIsEnableSSLConnection.Properties.ValueUnchecked = "N"
        Me.chkIsEnableSSLConnection.StyleController = Me.lyctrlMaster
        '
        'chkIsBindToSerialKey
        '
        resources.ApplyResources(Me.chkIsBindToSerialKey, "chkIsBindToSerialKey")
        Me.chkIsBindToSerialKey.Name = "chkIsBindToSerialKey"
        Me.chkIsBindToSerialKey.Properties.Caption = resources.GetString("chkIsBindToSerialKey.Properties.Caption")
        Me.chkIsBindToSerialKey.Properties.ValueChecked = "Y"
        Me.chkIsBindToSerialKey.Properties.ValueUnchecked = "N"
        Me.chkIsBindToSerialKey.StyleController = Me.lyctrlMaster
        '
        'txtBindSerialKey
        '
        resources.ApplyResources(Me.txtBindSerialKey, "txtBindSerialKey")
        Me.txtBindSerialKey.Name = "txtBindSerialKey"
        Me.txtBindSerialKey.StyleController = Me.lyctrlMaster
        '
        'txtSessionTimeoutSeconds
        '
        resources.ApplyResources(Me.txtSessionTimeoutSeconds, "txtSessionTimeoutSeconds")
        Me.txtSessionTimeoutSeconds.Name = "txtSessionTimeoutSeconds"
        Me.txtSessionTimeoutSeconds.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("txtSessionTimeoutSeconds.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines), resources.GetString("txtSessionTimeoutSeconds.Properties.Buttons1"), CType(resources.GetObject("txtSessionTimeoutSeconds.Properties.Buttons2"), Integer), CType(resources.GetObject("txtSessionTimeoutSeconds.Properties.Buttons3"), Boolean), CType(resources.GetObject("txtSessionTimeoutSeconds.Properties.Buttons4"), Boolean), CType(resources.GetObject("txtSessionTimeoutSeconds.Properties.Buttons5"), Boolean), EditorButtonImageOptions1, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject1, SerializableAppearanceObject2, SerializableAppearanceObject3, SerializableAppearanceObject4, resources.GetString("txtSessionTimeoutSeconds.Properties.Buttons6"), resources.GetObject("txtSessionTimeoutSeconds.Properties.Buttons7"), CType(resources.GetObject("txtSessionTimeoutSeconds.Properties.Buttons8"), DevExpress.Utils.SuperToolTip), CType(resources.GetObject("txtSessionTimeoutSeconds.Properties.Buttons9"), DevExpress.Utils.ToolTipAnchor))})
        Me.txtSessionTimeoutSeconds.Properties.IsFloatValue = False
        Me.txtSessionTimeoutSeconds.Properties.MaskSettings.Set("mask", "N00")
        Me.txtSessionTimeoutSeconds.StyleController = Me.lyctrlMaster
        '
        'grdMaster
        '
        Me.grdMaster.DataSource = Me.bsDetail
        '
        '
        '
        Me.grdMaster.EmbeddedNavigator.Buttons.Append.Visible = False
        Me.grdMaster.EmbeddedNavigator.Buttons.CancelEdit.Visible = False
        Me.grdMaster.EmbeddedNavigator.Buttons.Edit.Visible = False
        Me.grdMaster.EmbeddedNavigator.Buttons.EndEdit.Visible = False
        Me.grdMaster.EmbeddedNavigator.Buttons.Remove.Visible = False
        resources.ApplyResources(Me.grdMaster, "grdMaster")
        Me.grdMaster.MainView = Me.gvMaster
        Me.grdMaster.Name = "grdMaster"
        Me.grdMaster.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemCheckEdit1, Me.btnedtConnectionString})
        Me.grdMaster.UseEmbeddedNavigator = True
        Me.grdMaster.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvMaster})
        '
        'bsDetail
        '
        Me.bsDetail.DataMember = "ConnectionDetail"
        Me.bsDetail.DataSource = Me.dsMaster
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
        'gvMaster
        '
        Me.gvMaster.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colName, Me.colConnectionString, Me.colDefault, Me.colDescription, Me.colConnectionType})
        Me.gvMaster.GridControl = Me.grdMaster
        Me.gvMaster.Name = "gvMaster"
        Me.gvMaster.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvMaster.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvMaster.OptionsBehavior.AllowIncrementalSearch = True
        Me.gvMaster.OptionsBehavior.Editable = False
        Me.gvMaster.OptionsLayout.Columns.StoreAllOptions = True
        Me.gvMaster.OptionsLayout.StoreAllOptions = True
        Me.gvMaster.OptionsView.ShowButtonMode = DevExpress.XtraGrid.Views.Base.ShowButtonModeEnum.ShowForFocusedCell
        Me.gvMaster.OptionsView.ShowGroupPanel = False
        '
        'colName
        '
        resources.ApplyResources(Me.colName, "colName")
        Me.colName.FieldName = "Name"
        Me.colName.Name = "colName"
        '
        'colConnectionString
        '
        resources.ApplyResources(Me.colConnectionString, "colConnectionString")
        Me.colConnectionString.ColumnEdit = Me.btnedtConnectionString
        Me.colConnectionString.FieldName = "ConnectionString"
        Me.colConnectionString.Name = "colConnectionString"
        '
        'btnedtConnectionString
        '
        resources.ApplyResources(Me.btnedtConnectionString, "btnedtConnectionString")
        Me.btnedtConnectionString.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.btnedtConnectionString.Name = "btnedtConnectionString"
        '
        'colDefault
        '
        resources.ApplyResources(Me.colDefault, "colDefault")
        Me.colDefault.ColumnEdit = Me.RepositoryItemCheckEdit1
        Me.colDefault.FieldName = "Default"
        Me.colDefault.Name = "colDefault"
        '
        'RepositoryItemCheckEdit1
        '
        resources.ApplyResources(Me.RepositoryItemCheckEdit1, "RepositoryItemCheckEdit1")
        Me.RepositoryItemCheckEdit1.Name = "RepositoryItemCheckEdit1"
        Me.RepositoryItemCheckEdit1.ValueChecked = "True"
        Me.RepositoryItemCheckEdit1.ValueUnchecked = "False"
        '
        'colDescription
        '
        resources.ApplyResources(Me.colDescription, "colDescription")
        Me.colDescription.FieldName = "Description"
        Me.colDescription.Name = "colDescription"
        '
        'colConnectionType
        '
        resources.ApplyResources(Me.colConnectionType, "colConnectionType")
        Me.colConnectionType.FieldName = "ConnectionType"
        Me.colConnectionType.Name = "colConnectionType"
        '
        'txtPoolTimeoutSeconds
        '
        Me.txtPoolTimeoutSeconds.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.bsMaster, "PoolTimeoutSeconds", True))
        resources.ApplyResources(Me.txtPoolTimeoutSeconds, "txtPoolTimeoutSeconds")
        Me.txtPoolTimeoutSeconds.Name = "txtPoolTimeoutSeconds"
        Me.txtPoolTimeoutSeconds.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("txtPoolTimeoutSeconds.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines), resources.GetString("txtPoolTimeoutSeconds.Properties.Buttons1"), CType(resources.GetObject("txtPoolTimeoutSeconds.Properties.Buttons2"), Integer), CType(resources.GetObject("txtPoolTimeoutSeconds.Properties.Buttons3"), Boolean), CType(resources.GetObject("txtPoolTimeoutSeconds.Properties.Buttons4"), Boolean), CType(resources.GetObject("txtPoolTimeoutSeconds.Properties.Buttons5"), Boolean), EditorButtonImageOptions2, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject5, SerializableAppearanceObject6, SerializableAppearanceObject7, SerializableAppearanceObject8, resources.GetString("txtPoolTimeoutSeconds.Properties.Buttons6"), resources.GetObject("txtPoolTimeoutSeconds.Properties.Buttons7"), CType(resources.GetObject("txtPoolTimeoutSeconds.Properties.Buttons8"), DevExpress.Utils.SuperToolTip), CType(resources.GetObject("txtPoolTimeoutSeconds.Properties.Buttons9"), DevExpress.Utils.ToolTipAnchor))})
        Me.txtPoolTimeoutSeconds.StyleController = Me.lyctrlMaster
        '
        'bsMaster
        '
        Me.bsMaster.DataMember = "ConnectionMaster"
        Me.bsMaster.DataSource = Me.dsMaster
        '
        'txtWaitIntervalSeconds
        '
        Me.txtWaitIntervalSeconds.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.bsMaster, "WaitIntervalSeconds", True))
        resources.ApplyResources(Me.txtWaitIntervalSeconds, "txtWaitIntervalSeconds")
        Me.txtWaitIntervalSeconds.Name = "txtWaitIntervalSeconds"
        Me.txtWaitIntervalSeconds.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("txtWaitIntervalSeconds.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines), resources.GetString("txtWaitIntervalSeconds.Properties.Buttons1"), CType(resources.GetObject("txtWaitIntervalSeconds.Properties.Buttons2"), Integer), CType(resources.GetObject("txtWaitIntervalSeconds.Properties.Buttons3"), Boolean), CType(resources.GetObject("txtWaitIntervalSeconds.Properties.Buttons4"), Boolean), CType(resources.GetObject("txtWaitIntervalSeconds.Properties.Buttons5"), Boolean), EditorButtonImageOptions3, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject9, SerializableAppearanceObject10, SerializableAppearanceObject11, SerializableAppearanceObject12, resources.GetString("txtWaitIntervalSeconds.Properties.Buttons6"), resources.GetObject("txtWaitIntervalSeconds.Properties.Buttons7"), CType(resources.GetObject("txtWaitIntervalSeconds.Properties.Buttons8"), DevExpress.Utils.SuperToolTip), CType(resources.GetObject("txtWaitIntervalSeconds.Properties.Buttons9"), DevExpress.Utils.ToolTipAnchor))})
        Me.txtWaitIntervalSeconds.StyleController = Me.lyctrlMaster
        '
        'txtPoolingEnabled
        '
        Me.txtPoolingEnabled.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.bsMaster, "PoolingEnabled", True))
        resources.ApplyResources(Me.txtPoolingEnabled, "txtPoolingEnabled")
        Me.txtPoolingEnabled.Name = "txtPoolingEnabled"
        Me.txtPoolingEnabled.Properties.Caption = resources.GetString("txtPoolingEnabled.Properties.Caption")
        Me.txtPoolingEnabled.Properties.DisplayValueChecked = resources.GetString("txtPoolingEnabled.Properties.DisplayValueChecked")
        Me.txtPoolingEnabled.Properties.DisplayValueUnchecked = resources.GetString("txtPoolingEnabled.Properties.DisplayValueUnchecked")
        Me.txtPoolingEnabled.Properties.ValueChecked = "True"
        Me.txtPoolingEnabled.Properties.ValueUnchecked = "False"
        Me.txtPoolingEnabled.StyleController = Me.lyctrlMaster
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = CType(resources.GetObject("LabelControl2.Appearance.Font"), System.Drawing.Font)
        Me.LabelControl2.Appearance.Options.UseFont = True
        resources.ApplyResources(Me.LabelControl2, "LabelControl2")
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.StyleController = Me.lyctrlMaster
        '
        'txtMaxPoolSize
        '
        Me.txtMaxPoolSize.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.bsMaster, "MaxPoolSize", True))
        resources.ApplyResources(Me.txtMaxPoolSize, "txtMaxPoolSize")
        Me.txtMaxPoolSize.Name = "txtMaxPoolSize"
        Me.txtMaxPoolSize.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("txtMaxPoolSize.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines), resources.GetString("txtMaxPoolSize.Properties.Buttons1"), CType(resources.GetObject("txtMaxPoolSize.Properties.Buttons2"), Integer), CType(resources.GetObject("txtMaxPoolSize.Properties.Buttons3"), Boolean), CType(resources.GetObject("txtMaxPoolSize.Properties.Buttons4"), Boolean), CType(resources.GetObject("txtMaxPoolSize.Properties.Buttons5"), Boolean), EditorButtonImageOptions4, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject13, SerializableAppearanceObject14, SerializableAppearanceObject15, SerializableAppearanceObject16, resources.GetString("txtMaxPoolSize.Properties.Buttons6"), resources.GetObject("txtMaxPoolSize.Properties.Buttons7"), CType(resources.GetObject("txtMaxPoolSize.Properties.Buttons8"), DevExpress.Utils.SuperToolTip), CType(resources.GetObject("txtMaxPoolSize.Properties.Buttons9"), DevExpress.Utils.ToolTipAnchor))})
        Me.txtMaxPoolSize.StyleController = Me.lyctrlMaster
        '
        'txtPort
        '
        resources.ApplyResources(Me.txtPort, "txtPort")
        Me.txtPort.Name = "txtPort"
        Me.txtPort.Properties.Appearance.Font = CType(resources.GetObject("txtPort.Properties.Appearance.Font"), System.Drawing.Font)
        Me.txtPort.Properties.Appearance.Options.UseFont = True
        Me.txtPort.StyleController = Me.lyctrlMaster
        '
        'txtPoolingBehavior
        '
        Me.txtPoolingBehavior.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.bsMaster, "PoolingBehavior", True))
        resources.ApplyResources(Me.txtPoolingBehavior, "txtPoolingBehavior")
        Me.txtPoolingBehavior.Name = "txtPoolingBehavior"
        Me.txtPoolingBehavior.StyleController = Me.lyctrlMaster
        '
        'LayoutControlGroup1
        '
        resources.ApplyResources(Me.LayoutControlGroup1, "LayoutControlGroup1")
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem2, Me.LayoutControlItem9, Me.LayoutControlItem3, Me.SimpleLabelItem1, Me.LayoutControlGroup2, Me.lcgSerial, Me.lcgSSLConnectionConfiguration, Me.lcgAutoRestart})
        Me.LayoutControlGroup1.Name = "Root"
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(840, 529)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.txtPort
        resources.ApplyResources(Me.LayoutControlItem2, "LayoutControlItem2")
        Me.LayoutControlItem2.Location = New System.Drawing.Point(0, 18)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(322, 63)
        Me.LayoutControlItem2.TextLocation = DevExpress.Utils.Locations.Top
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem2.TextVisible = False
        '
        'LayoutControlItem9
        '
        Me.LayoutControlItem9.Control = Me.grdMaster
        resources.ApplyResources(Me.LayoutControlItem9, "LayoutControlItem9")
        Me.LayoutControlItem9.Location = New System.Drawing.Point(0, 248)
        Me.LayoutControlItem9.Name = "LayoutControlItem9"
        Me.LayoutControlItem9.Size = New System.Drawing.Size(820, 261)
        Me.LayoutControlItem9.TextLocation = DevExpress.Utils.Locations.Top
        Me.LayoutControlItem9.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem9.TextVisible = False
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.Control = Me.LabelControl2
        resources.ApplyResources(Me.LayoutControlItem3, "LayoutControlItem3")
        Me.LayoutControlItem3.Location = New System.Drawing.Point(0, 231)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(820, 17)
        Me.LayoutControlItem3.TextLocation = DevExpress.Utils.Locations.Top
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem3.TextVisible = False
        '
        'SimpleLabelItem1
        '
        Me.SimpleLabelItem1.AllowHotTrack = False
        Me.SimpleLabelItem1.AppearanceItemCaption.Font = CType(resources.GetObject("SimpleLabelItem1.AppearanceItemCaption.Font"), System.Drawing.Font)
        Me.SimpleLabelItem1.AppearanceItemCaption.Options.UseFont = True
        Me.SimpleLabelItem1.Location = New System.Drawing.Point(0, 0)
        Me.SimpleLabelItem1.Name = "SimpleLabelItem1"
        Me.SimpleLabelItem1.Size = New System.Drawing.Size(322, 18)
        resources.ApplyResources(Me.SimpleLabelItem1, "SimpleLabelItem1")
        Me.SimpleLabelItem1.TextSize = New System.Drawing.Size(169, 14)
        '
        'LayoutControlGroup2
        '
        Me.LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem10, Me.LayoutControlItem4, Me.LayoutControlItem5, Me.LayoutControlItem7, Me.LayoutControlItem6, Me.LayoutControlItem8})
        Me.LayoutControlGroup2.Location = New System.Drawing.Point(0, 81)
        Me.LayoutControlGroup2.Name = "LayoutControlGroup2"
        Me.LayoutControlGroup2.Padding = New DevExpress.XtraLayout.Utils.Padding(3, 3, 3, 3)
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(820, 81)
        resources.ApplyResources(Me.LayoutControlGroup2, "LayoutControlGroup2")
        '
        'LayoutControlItem10
        '
        Me.LayoutControlItem10.Control = Me.txtSessionTimeoutSeconds
        Me.LayoutControlItem10.Location = New System.Drawing.Point(404, 0)
        Me.LayoutControlItem10.Name = "LayoutControlItem10"
        Me.LayoutControlItem10.Size = New System.Drawing.Size(404, 24)
        resources.ApplyResources(Me.LayoutControlItem10, "LayoutControlItem10")
        Me.LayoutControlItem10.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.LayoutControlItem10.TextSize = New System.Drawing.Size(120, 13)
        Me.LayoutControlItem10.TextToControlDistance = 10
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.Control = Me.txtPoolingEnabled
        resources.ApplyResources(Me.LayoutControlItem4, "LayoutControlItem4")
        Me.LayoutControlItem4.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(404, 24)
        Me.LayoutControlItem4.TextLocation = DevExpress.Utils.Locations.Top
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem4.TextVisible = False
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.Control = Me.txtPoolingBehavior
        resources.ApplyResources(Me.LayoutControlItem5, "LayoutControlItem5")
        Me.LayoutControlItem5.Location = New System.Drawing.Point(0, 24)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(202, 24)
        Me.LayoutControlItem5.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.LayoutControlItem5.TextLocation = DevExpress.Utils.Locations.Top
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(120, 13)
        Me.LayoutControlItem5.TextToControlDistance = 5
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.Control = Me.txtMaxPoolSize
        resources.ApplyResources(Me.LayoutControlItem7, "LayoutControlItem7")
        Me.LayoutControlItem7.Location = New System.Drawing.Point(404, 24)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(202, 24)
        Me.LayoutControlItem7.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.LayoutControlItem7.TextLocation = DevExpress.Utils.Locations.Top
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(120, 13)
        Me.LayoutControlItem7.TextToControlDistance = 10
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.Control = Me.txtWaitIntervalSeconds
        resources.ApplyResources(Me.LayoutControlItem6, "LayoutControlItem6")
        Me.LayoutControlItem6.Location = New System.Drawing.Point(202, 24)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(202, 24)
        Me.LayoutControlItem6.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.LayoutControlItem6.TextLocation = DevExpress.Utils.Locations.Top
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(120, 13)
        Me.LayoutControlItem6.TextToControlDistance = 5
        '
        'LayoutControlItem8
        '
        Me.LayoutControlItem8.Control = Me.txtPoolTimeoutSeconds
        resources.ApplyResources(Me.LayoutControlItem8, "LayoutControlItem8")
        Me.LayoutControlItem8.Location = New System.Drawing.Point(606, 24)
        Me.LayoutControlItem8.Name = "LayoutControlItem8"
        Me.LayoutControlItem8.Size = New System.Drawing.Size(202, 24)
        Me.LayoutControlItem8.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.LayoutControlItem8.TextLocation = DevExpress.Utils.Locations.Top
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(120, 13)
        Me.LayoutControlItem8.TextToControlDistance = 5
        '
        'lcgSerial
        '
        Me.lcgSerial.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem12, Me.LayoutControlItem11})
        Me.lcgSerial.Location = New System.Drawing.Point(484, 0)
        Me.lcgSerial.Name = "lcgSerial"
        Me.lcgSerial.Padding = New DevExpress.XtraLayout.Utils.Padding(3, 3, 3, 3)
        Me.lcgSerial.Size = New System.Drawing.Size(336, 81)
        resources.ApplyResources(Me.lcgSerial, "lcgSerial")
        Me.lcgSerial.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        '
        'LayoutControlItem12
        '
        Me.LayoutControlItem12.Control = Me.chkIsBindToSerialKey
        Me.LayoutControlItem12.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem12.Name = "LayoutControlItem12"
        Me.LayoutControlItem12.Size = New System.Drawing.Size(324, 24)
        Me.LayoutControlItem12.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem12.TextVisible = False
        '
        'LayoutControlItem11
        '
        Me.LayoutControlItem11.Control = Me.txtBindSerialKey
        Me.LayoutControlItem11.Location = New System.Drawing.Point(0, 24)
        Me.LayoutControlItem11.MaxSize = New System.Drawing.Size(324, 24)
        Me.LayoutControlItem11.MinSize = New System.Drawing.Size(324, 24)
        Me.LayoutControlItem11.Name = "LayoutControlItem11"
        Me.LayoutControlItem11.Size = New System.Drawing.Size(324, 24)
        Me.LayoutControlItem11.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        resources.ApplyResources(Me.LayoutControlItem11, "LayoutControlItem11")
        Me.LayoutControlItem11.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.LayoutControlItem11.TextSize = New System.Drawing.Size(120, 13)
        Me.LayoutControlItem11.TextToControlDistance = 10
        '
        'lcgSSLConnectionConfiguration
        '
        Me.lcgSSLConnectionConfiguration.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem1})
        Me.lcgSSLConnectionConfiguration.Location = New System.Drawing.Point(0, 162)
        Me.lcgSSLConnectionConfiguration.Name = "lcgSSLConnectionConfiguration"
        Me.lcgSSLConnectionConfiguration.Size = New System.Drawing.Size(820, 69)
        resources.ApplyResources(Me.lcgSSLConnectionConfiguration, "lcgSSLConnectionConfiguration")
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.chkIsEnableSSLConnection
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(796, 24)
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem1.TextVisible = False
        '
        'lcgAutoRestart
        '
        Me.lcgAutoRestart.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem13, Me.LayoutControlItem14})
        Me.lcgAutoRestart.Location = New System.Drawing.Point(322, 0)
        Me.lcgAutoRestart.Name = "lcgAutoRestart"
        Me.lcgAutoRestart.Padding = New DevExpress.XtraLayout.Utils.Padding(3, 3, 3, 3)
        Me.lcgAutoRestart.Size = New System.Drawing.Size(162, 81)
        resources.ApplyResources(Me.lcgAutoRestart, "lcgAutoRestart")
        Me.lcgAutoRestart.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        '
        'LayoutControlItem13
        '
        Me.LayoutControlItem13.Control = Me.chkEnableRestart
        Me.LayoutControlItem13.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem13.Name = "LayoutControlItem13"
        Me.LayoutControlItem13.Size = New System.Drawing.Size(150, 24)
        Me.LayoutControlItem13.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem13.TextVisible = False
        '
        'LayoutControlItem14
        '
        Me.LayoutControlItem14.Control = Me.dtRestartTime
        Me.LayoutControlItem14.Location = New System.Drawing.Point(0, 24)
        Me.LayoutControlItem14.MaxSize = New System.Drawing.Size(150, 24)
        Me.LayoutControlItem14.MinSize = New System.Drawing.Size(150, 24)
        Me.LayoutControlItem14.Name = "LayoutControlItem14"
        Me.LayoutControlItem14.Size = New System.Drawing.Size(150, 24)
        Me.LayoutControlItem14.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        resources.ApplyResources(Me.LayoutControlItem14, "LayoutControlItem14")
        Me.LayoutControlItem14.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem14.TextVisible = False
        '
        'svr50010CurrentConnectionStatus
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lyctrlMaster)
        Me.Name = "svr50010CurrentConnectionStatus"
        CType(Me.lyctrlMaster, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lyctrlMaster.ResumeLayout(False)
        CType(Me.dtRestartTime.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEnableRestart.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIsEnableSSLConnection.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIsBindToSerialKey.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBindSerialKey.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSessionTimeoutSeconds.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdMaster, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsDetail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsMaster, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtConnectionMaster, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtConnectionDetail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvMaster, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnedtConnectionString, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPoolTimeoutSeconds.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsMaster, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtWaitIntervalSeconds.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPoolingEnabled.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMaxPoolSize.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPort.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPoolingBehavior.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SimpleLabelItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lcgSerial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lcgSSLConnectionConfiguration, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lcgAutoRestart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lyctrlMaster As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents txtPort As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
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
    Friend WithEvents bsMaster As System.Windows.Forms.BindingSource
    Friend WithEvents bsDetail As System.Windows.Forms.BindingSource
    Friend WithEvents txtPoolingEnabled As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtPoolingBehavior As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtWaitIntervalSeconds As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtMaxPoolSize As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtPoolTimeoutSeconds As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grdMaster As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvMaster As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colConnectionString As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents btnedtConnectionString As DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
    Friend WithEvents colDefault As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemCheckEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents colDescription As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colConnectionType As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents LayoutControlItem9 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtSessionTimeoutSeconds As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents LayoutControlItem10 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents chkIsBindToSerialKey As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents txtBindSerialKey As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem11 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem12 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlGroup2 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents SimpleLabelItem1 As DevExpress.XtraLayout.SimpleLabelItem
    Friend WithEvents lcgSerial As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents chkIsEnableSSLConnection As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lcgSSLConnectionConfiguration As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents chkEnableRestart As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lcgAutoRestart As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem13 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents dtRestartTime As DevExpress.XtraEditors.TimeEdit
    Friend WithEvents LayoutControlItem14 As DevExpress.XtraLayout.LayoutControlItem
End Class
