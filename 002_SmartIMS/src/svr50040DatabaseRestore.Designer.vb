<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class svr50040DatabaseRestore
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
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(svr50040DatabaseRestore))
        Me.btnBackup = New DevExpress.XtraEditors.SimpleButton()
        Me.btnClose = New DevExpress.XtraEditors.SimpleButton()
        Me.pbarProgress = New DevExpress.XtraEditors.ProgressBarControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.txtRestoreFrom = New DevExpress.XtraEditors.ButtonEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.lblName = New DevExpress.XtraEditors.LabelControl()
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
        Me.grdMaster = New DevExpress.XtraGrid.GridControl()
        Me.gvMaster = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colConnectionString = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.btnedtConnectionString = New DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit()
        Me.colDefault = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemCheckEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.colDescription = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colConnectionType = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.bsMaster = New System.Windows.Forms.BindingSource(Me.components)
        Me.lblProgress = New DevExpress.XtraEditors.LabelControl()
        CType(Me.pbarProgress.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRestoreFrom.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsMaster, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtConnectionMaster, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtConnectionDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdMaster, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvMaster, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnedtConnectionString, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsMaster, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnBackup
        '
        Me.btnBackup.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBackup.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.btnBackup.Appearance.Options.UseFont = True
        Me.btnBackup.Image = CType(resources.GetObject("btnBackup.Image"), System.Drawing.Image)
        Me.btnBackup.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnBackup.Location = New System.Drawing.Point(489, 508)
        Me.btnBackup.Name = "btnBackup"
        Me.btnBackup.Size = New System.Drawing.Size(114, 69)
        Me.btnBackup.TabIndex = 0
        Me.btnBackup.Text = "Restore Now"
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.btnClose.Appearance.Options.UseFont = True
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Image = CType(resources.GetObject("btnClose.Image"), System.Drawing.Image)
        Me.btnClose.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnClose.Location = New System.Drawing.Point(620, 508)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(114, 69)
        Me.btnClose.TabIndex = 1
        Me.btnClose.Text = "Close"
        '
        'pbarProgress
        '
        Me.pbarProgress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbarProgress.Location = New System.Drawing.Point(58, 435)
        Me.pbarProgress.Name = "pbarProgress"
        Me.pbarProgress.Properties.ShowTitle = True
        Me.pbarProgress.ShowProgressInTaskBar = True
        Me.pbarProgress.Size = New System.Drawing.Size(676, 52)
        Me.pbarProgress.TabIndex = 2
        '
        'LabelControl1
        '
        Me.LabelControl1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.LabelControl1.Location = New System.Drawing.Point(58, 328)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(115, 19)
        Me.LabelControl1.TabIndex = 3
        Me.LabelControl1.Text = "Target Database"
        '
        'txtRestoreFrom
        '
        Me.txtRestoreFrom.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRestoreFrom.Location = New System.Drawing.Point(190, 373)
        Me.txtRestoreFrom.Name = "txtRestoreFrom"
        Me.txtRestoreFrom.Properties.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtRestoreFrom.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.txtRestoreFrom.Properties.Appearance.Options.UseBackColor = True
        Me.txtRestoreFrom.Properties.Appearance.Options.UseFont = True
        Me.txtRestoreFrom.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.txtRestoreFrom.Properties.NullValuePrompt = "Click to input desire backup directory and file name."
        Me.txtRestoreFrom.Properties.NullValuePromptShowForEmptyValue = True
        Me.txtRestoreFrom.Properties.ReadOnly = True
        Me.txtRestoreFrom.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.txtRestoreFrom.Size = New System.Drawing.Size(544, 26)
        Me.txtRestoreFrom.TabIndex = 4
        Me.txtRestoreFrom.ToolTip = "Click on button ... to choose your desire database backup file for restore purpos" &
    "e."
        Me.txtRestoreFrom.ToolTipTitle = "Database Backup File"
        '
        'LabelControl2
        '
        Me.LabelControl2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.LabelControl2.Appearance.ForeColor = System.Drawing.Color.Red
        Me.LabelControl2.Location = New System.Drawing.Point(58, 372)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(107, 19)
        Me.LabelControl2.TabIndex = 5
        Me.LabelControl2.Text = "Restore from"
        '
        'lblName
        '
        Me.lblName.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblName.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblName.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bsDetail, "Name", True))
        Me.lblName.Location = New System.Drawing.Point(194, 329)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(155, 19)
        Me.lblName.TabIndex = 6
        Me.lblName.Text = "<Database Name>"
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
        'grdMaster
        '
        Me.grdMaster.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdMaster.DataSource = Me.bsDetail
        Me.grdMaster.EmbeddedNavigator.Buttons.Append.Visible = False
        Me.grdMaster.EmbeddedNavigator.Buttons.CancelEdit.Visible = False
        Me.grdMaster.EmbeddedNavigator.Buttons.Edit.Visible = False
        Me.grdMaster.EmbeddedNavigator.Buttons.EndEdit.Visible = False
        Me.grdMaster.EmbeddedNavigator.Buttons.Remove.Visible = False
        Me.grdMaster.Location = New System.Drawing.Point(58, 83)
        Me.grdMaster.MainView = Me.gvMaster
        Me.grdMaster.Name = "grdMaster"
        Me.grdMaster.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemCheckEdit1, Me.btnedtConnectionString})
        Me.grdMaster.Size = New System.Drawing.Size(676, 203)
        Me.grdMaster.TabIndex = 11
        Me.grdMaster.UseEmbeddedNavigator = True
        Me.grdMaster.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvMaster})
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
        Me.gvMaster.OptionsFind.AlwaysVisible = True
        Me.gvMaster.OptionsLayout.Columns.StoreAllOptions = True
        Me.gvMaster.OptionsLayout.StoreAllOptions = True
        Me.gvMaster.OptionsView.ShowButtonMode = DevExpress.XtraGrid.Views.Base.ShowButtonModeEnum.ShowForFocusedRow
        Me.gvMaster.OptionsView.ShowGroupPanel = False
        '
        'colName
        '
        Me.colName.Caption = "Name"
        Me.colName.FieldName = "Name"
        Me.colName.Name = "colName"
        Me.colName.Visible = True
        Me.colName.VisibleIndex = 0
        Me.colName.Width = 176
        '
        'colConnectionString
        '
        Me.colConnectionString.Caption = "Connection String"
        Me.colConnectionString.ColumnEdit = Me.btnedtConnectionString
        Me.colConnectionString.FieldName = "ConnectionString"
        Me.colConnectionString.Name = "colConnectionString"
        Me.colConnectionString.Visible = True
        Me.colConnectionString.VisibleIndex = 2
        Me.colConnectionString.Width = 180
        '
        'btnedtConnectionString
        '
        Me.btnedtConnectionString.AutoHeight = False
        Me.btnedtConnectionString.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.btnedtConnectionString.Name = "btnedtConnectionString"
        '
        'colDefault
        '
        Me.colDefault.Caption = "Default"
        Me.colDefault.ColumnEdit = Me.RepositoryItemCheckEdit1
        Me.colDefault.FieldName = "Default"
        Me.colDefault.Name = "colDefault"
        Me.colDefault.Width = 55
        '
        'RepositoryItemCheckEdit1
        '
        Me.RepositoryItemCheckEdit1.AutoHeight = False
        Me.RepositoryItemCheckEdit1.Caption = "Check"
        Me.RepositoryItemCheckEdit1.Name = "RepositoryItemCheckEdit1"
        Me.RepositoryItemCheckEdit1.ValueChecked = "True"
        Me.RepositoryItemCheckEdit1.ValueUnchecked = "False"
        '
        'colDescription
        '
        Me.colDescription.Caption = "Description"
        Me.colDescription.FieldName = "Description"
        Me.colDescription.Name = "colDescription"
        Me.colDescription.Visible = True
        Me.colDescription.VisibleIndex = 1
        Me.colDescription.Width = 325
        '
        'colConnectionType
        '
        Me.colConnectionType.Caption = "Connection Type"
        Me.colConnectionType.FieldName = "ConnectionType"
        Me.colConnectionType.Name = "colConnectionType"
        Me.colConnectionType.Width = 79
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.LabelControl3.Location = New System.Drawing.Point(58, 43)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(250, 19)
        Me.LabelControl3.TabIndex = 12
        Me.LabelControl3.Text = "Database Listing (For Restore)"
        '
        'bsMaster
        '
        Me.bsMaster.DataMember = "ConnectionMaster"
        Me.bsMaster.DataSource = Me.dsMaster
        '
        'lblProgress
        '
        Me.lblProgress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblProgress.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblProgress.Location = New System.Drawing.Point(60, 415)
        Me.lblProgress.Name = "lblProgress"
        Me.lblProgress.Size = New System.Drawing.Size(5, 13)
        Me.lblProgress.TabIndex = 13
        Me.lblProgress.Text = "-"
        '
        'svr50040DatabaseRestore
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(766, 589)
        Me.Controls.Add(Me.lblProgress)
        Me.Controls.Add(Me.LabelControl3)
        Me.Controls.Add(Me.grdMaster)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.LabelControl2)
        Me.Controls.Add(Me.txtRestoreFrom)
        Me.Controls.Add(Me.LabelControl1)
        Me.Controls.Add(Me.pbarProgress)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnBackup)
        Me.MinimizeBox = False
        Me.Name = "svr50040DatabaseRestore"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Restore GalsaRo Database"
        CType(Me.pbarProgress.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRestoreFrom.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsDetail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsMaster, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtConnectionMaster, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtConnectionDetail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdMaster, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvMaster, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnedtConnectionString, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsMaster, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnBackup As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents pbarProgress As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtRestoreFrom As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblName As DevExpress.XtraEditors.LabelControl
    Friend WithEvents grdMaster As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvMaster As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colConnectionString As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents btnedtConnectionString As DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
    Friend WithEvents colDefault As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemCheckEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents colDescription As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colConnectionType As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents bsDetail As BindingSource
    Friend WithEvents dsMaster As DataSet
    Friend WithEvents dtConnectionMaster As DataTable
    Friend WithEvents DataColumn1 As DataColumn
    Friend WithEvents DataColumn2 As DataColumn
    Friend WithEvents DataColumn3 As DataColumn
    Friend WithEvents DataColumn4 As DataColumn
    Friend WithEvents DataColumn5 As DataColumn
    Friend WithEvents dtConnectionDetail As DataTable
    Friend WithEvents DataColumn6 As DataColumn
    Friend WithEvents DataColumn7 As DataColumn
    Friend WithEvents DataColumn8 As DataColumn
    Friend WithEvents DataColumn9 As DataColumn
    Friend WithEvents DataColumn10 As DataColumn
    Friend WithEvents bsMaster As BindingSource
    Friend WithEvents lblProgress As DevExpress.XtraEditors.LabelControl
End Class
