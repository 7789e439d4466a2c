' A dialog that restores a bundled SQL Server backup as a new database and registers a connection
' alias for it. The constructor builds the form, loads the existing aliases from the
' .daConnections file into dsMaster and fills the engine fields from SmartServerEmbeddedDB. The
' test and create buttons write the entered engine details back to SmartServerEmbeddedDB and
' re-initialise the shared SmartSQLClient before connecting. Creation then validates the inputs,
' picks a backup archive by engine major version, unzips and restores it, and appends an alias row
' that is saved as XML. IsNewDatabaseAdded tells the caller whether a restore finished.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports System.IO
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common

Public Class svr50050DatabaseNew
    Inherits smartScreenBase
    ''' <summary>
    ''' Shared enumerator used to find SQL Server instances on the network; it is only queried from
    ''' the instance combo's button.
    ''' </summary>
    Private servers As System.Data.Sql.SqlDataSourceEnumerator
    ''' <summary>
    ''' Starts empty and acts as a cache: the instance list is only fetched while this table has no
    ''' rows.
    ''' </summary>
    Private tableServers As DataTable
    ''' <summary>
    ''' Set only after a restore completes, and exposed through IsNewDatabaseAdded.
    ''' </summary>
    Private FIsNewDatabaseAdded As Boolean = False
    Private FDatabaseInstanceName As String
    Private FDatabaseName As String
    Private FUserName As String
    Private FPassword As String
    Private FIntegratedSecurity As Boolean

    ''' <summary>
    ''' Re-homes the designer's controls into a new six-row table (title, engine, alias,
    ''' installation, status, footer) and hides the original group controls. InitializeComponent
    ''' must have run first, because every control moved here comes from the designer.
    ''' </summary>
    Friend Sub ApplyDatabaseCreationStyle()
        ' The form's Enter and Esc buttons are captured before any control is moved and reassigned
        ' at the end, so they stay bound to the same buttons.
        Dim cancelButtonControl As IButtonControl = Me.CancelButton
        Dim acceptButtonControl As IButtonControl = Me.AcceptButton
        ' Layout is suspended while rows and controls are added and resumed in Finally, so an
        ' exception cannot leave the form suspended.
        Me.SuspendLayout()
        pnlMain.SuspendLayout()
        Try
            Me.Font = New System.Drawing.Font("Segoe UI", 9.0F)
            Me.AutoScaleDimensions = Me.CurrentAutoScaleDimensions
            Me.ClientSize = New System.Drawing.Size(760, 540)
            Me.MinimumSize = SizeFromClientSize(New System.Drawing.Size(740, 520))
            Me.ShowInTaskbar = False
            Me.AutoScroll = False
            pnlMain.BorderStyle = BorderStyles.NoBorder
            pnlMain.Padding = New System.Windows.Forms.Padding(12)

            ' Row heights: 32 px for the title, 144 px for the engine card, 84 px for the alias
            ' card, 132 px for the installation card and 48 px for the footer. The status card
            ' takes whatever height is left.
            Dim contentTable As TableLayoutPanel = ServerPresentation.Table(1)
            contentTable.Name = "databaseCreationContent"
            contentTable.Tag = "WindowSurface"
            contentTable.RowCount = 6
            contentTable.RowStyles.Add(New RowStyle(SizeType.Absolute, 32.0F))
            contentTable.RowStyles.Add(New RowStyle(SizeType.Absolute, 144.0F))
            contentTable.RowStyles.Add(New RowStyle(SizeType.Absolute, 84.0F))
            contentTable.RowStyles.Add(New RowStyle(SizeType.Absolute, 132.0F))
            contentTable.RowStyles.Add(New RowStyle(SizeType.Percent, 100.0F))
            contentTable.RowStyles.Add(New RowStyle(SizeType.Absolute, 48.0F))
            contentTable.Controls.Add(ServerPresentation.Label("Create a new DynaMod database", True), 0, 0)
            contentTable.Controls.Add(BuildDatabaseEngineCard(), 0, 1)
            contentTable.Controls.Add(BuildDatabaseAliasCard(), 0, 2)
            contentTable.Controls.Add(BuildDatabaseInstallationCard(), 0, 3)
            contentTable.Controls.Add(BuildDatabaseCreationStatus(), 0, 4)
            contentTable.Controls.Add(BuildDatabaseCreationFooter(), 0, 5)

            GroupControl1.Visible = False
            GroupControl2.Visible = False
            gcDatabase.Visible = False
            pnlMain.Controls.Add(contentTable)
            contentTable.BringToFront()
            Me.CancelButton = cancelButtonControl
            Me.AcceptButton = acceptButtonControl
        Finally
            pnlMain.ResumeLayout(True)
            Me.ResumeLayout(True)
        End Try

        ' Theme colours are applied before the button colours, because
        ' StyleDatabaseCreationButtons reads ServerUiStyle.SurfaceColor and then overrides some
        ' button colours.
        ServerUiStyle.ApplyTo(Me)
        StyleDatabaseCreationButtons()
        ' Button colours depend on the surface brightness, so they are recomputed every time the
        ' form's back colour changes.
        AddHandler Me.BackColorChanged, Sub(sender As Object, args As EventArgs) StyleDatabaseCreationButtons()
    End Sub

    ''' <summary>
    ''' The engine card uses the four-column grid from DatabaseCreationPairedFields. Instance and
    ''' database share row 1, and user name and password share row 2. Row 3 holds the
    ''' integrated-security check box in columns 0–1 and the test button in columns 2–3.
    ''' </summary>
    Private Function BuildDatabaseEngineCard() As Control
        Dim card As ServerCard = DatabaseCreationCard("databaseEngineCard")
        Dim fields As TableLayoutPanel = DatabaseCreationPairedFields()
        fields.Name = "databaseEngineFields"
        fields.TabIndex = 0
        fields.RowCount = 4
        fields.RowStyles.Add(New RowStyle(SizeType.Absolute, 24.0F))
        fields.RowStyles.Add(New RowStyle(SizeType.Absolute, 32.0F))
        fields.RowStyles.Add(New RowStyle(SizeType.Absolute, 32.0F))
        fields.RowStyles.Add(New RowStyle(SizeType.Percent, 100.0F))
        fields.Controls.Add(ServerPresentation.Label("1  Database engine connection", True), 0, 0)
        ' The heading is the only control at (0,0), so GetControlFromPosition returns it and it
        ' spans all four columns.
        fields.SetColumnSpan(fields.GetControlFromPosition(0, 0), 4)
        AddDatabaseCreationField(fields, LabelControl12, cboSQLServerInstanceName, "SQL Server instance", 0, 1)
        AddDatabaseCreationField(fields, LabelControl14, cboDatabaseName, "Database", 2, 1)
        AddDatabaseCreationField(fields, LabelControl15, txtUserName, "User name", 0, 2)
        AddDatabaseCreationField(fields, LabelControl16, txtPassword, "Password", 2, 2)
        PrepareDatabaseCreationControl(chkIntegratedSecurity)
        fields.Controls.Add(chkIntegratedSecurity, 0, 3)
        fields.SetColumnSpan(chkIntegratedSecurity, 2)

        ' Nested two-column table: the 100% column pushes the test button into a fixed 144 px
        ' column at the right edge.
        Dim buttonTable As TableLayoutPanel = ServerPresentation.Table(2)
        buttonTable.RowStyles.Add(New RowStyle(SizeType.Percent, 100.0F))
        buttonTable.ColumnStyles.Clear()
        buttonTable.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100.0F))
        buttonTable.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 144.0F))
        PrepareDatabaseCreationControl(btnTestDatabaseConnection)
        btnTestDatabaseConnection.Margin = New System.Windows.Forms.Padding(0, 2, 0, 2)
        buttonTable.Controls.Add(btnTestDatabaseConnection, 1, 0)
        fields.Controls.Add(buttonTable, 2, 3)
        fields.SetColumnSpan(buttonTable, 2)

        card.Controls.Add(fields)
        Return card
    End Function

    ''' <summary>
    ''' Alias card: one heading row, then name at columns 0–1 and description at columns 2–3.
    ''' </summary>
    Private Function BuildDatabaseAliasCard() As Control
        Dim card As ServerCard = DatabaseCreationCard("databaseAliasCard")
        card.TabIndex = 1
        Dim fields As TableLayoutPanel = DatabaseCreationPairedFields()
        fields.RowCount = 2
        fields.RowStyles.Add(New RowStyle(SizeType.Absolute, 24.0F))
        fields.RowStyles.Add(New RowStyle(SizeType.Percent, 100.0F))
        fields.Controls.Add(ServerPresentation.Label("2  Connection alias", True), 0, 0)
        fields.SetColumnSpan(fields.GetControlFromPosition(0, 0), 4)
        AddDatabaseCreationField(fields, LabelControl1, txtAliasName, "Name", 0, 1)
        AddDatabaseCreationField(fields, LabelControl2, txtAliasDescription, "Description", 2, 1)
        card.Controls.Add(fields)
        Return card
    End Function

    ''' <summary>
    ''' Uses a two-column table rather than the paired grid. Each installation field takes a whole
    ''' row, with a fixed 156 px caption column and the editor filling the rest. The three field
    ''' rows share the remaining height equally.
    ''' </summary>
    Private Function BuildDatabaseInstallationCard() As Control
        Dim card As ServerCard = DatabaseCreationCard("databaseInstallationCard")
        card.TabIndex = 2
        Dim fields As TableLayoutPanel = ServerPresentation.Table(2)
        fields.RowCount = 4
        fields.ColumnStyles(0).SizeType = SizeType.Absolute
        fields.ColumnStyles(0).Width = 156.0F
        fields.RowStyles.Add(New RowStyle(SizeType.Absolute, 24.0F))
        For rowIndex As Integer = 0 To 2
            fields.RowStyles.Add(New RowStyle(SizeType.Percent, 33.333332F))
        Next
        fields.Controls.Add(ServerPresentation.Label("3  Database installation", True), 0, 0)
        fields.SetColumnSpan(fields.GetControlFromPosition(0, 0), 2)
        AddDatabaseCreationField(fields, LabelControl6, txtSourceFile, "Source file", 0, 1)
        AddDatabaseCreationField(fields, LabelControl7, txtRestoreAsDBName, "Restore as database", 0, 2)
        AddDatabaseCreationField(fields, LabelControl8, txtDataFilePath, "Install database in", 0, 3)
        card.Controls.Add(fields)
        Return card
    End Function

    ''' <summary>
    ''' The status label fills the card and wraps long messages. The restore progress bar sits in a
    ''' fixed 18 px row below it.
    ''' </summary>
    Private Function BuildDatabaseCreationStatus() As Control
        Dim card As New ServerCard With {
            .Name = "databaseCreationStatusCard",
            .Dock = DockStyle.Fill,
            .Padding = New System.Windows.Forms.Padding(10, 6, 10, 8),
            .TabIndex = 3}
        Dim statusTable As TableLayoutPanel = ServerPresentation.Table(1)
        statusTable.RowCount = 2
        statusTable.RowStyles.Add(New RowStyle(SizeType.Percent, 100.0F))
        statusTable.RowStyles.Add(New RowStyle(SizeType.Absolute, 18.0F))
        PrepareDatabaseCreationControl(lblConnectStatus2)
        lblConnectStatus2.Margin = System.Windows.Forms.Padding.Empty
        lblConnectStatus2.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        statusTable.Controls.Add(lblConnectStatus2, 0, 0)
        PrepareDatabaseCreationControl(pbarRestore)
        pbarRestore.Margin = System.Windows.Forms.Padding.Empty
        statusTable.Controls.Add(pbarRestore, 0, 1)
        card.Controls.Add(statusTable)
        Return card
    End Function

    ''' <summary>
    ''' Footer: an empty 100% column pushes the create button (224 px) and exit button (88 px) to
    ''' the right.
    ''' </summary>
    Private Function BuildDatabaseCreationFooter() As Control
        Dim footer As TableLayoutPanel = ServerPresentation.Table(3)
        footer.Name = "databaseCreationFooter"
        footer.Tag = "WindowSurface"
        footer.TabIndex = 4
        footer.Padding = New System.Windows.Forms.Padding(0, 10, 0, 0)
        footer.RowStyles.Add(New RowStyle(SizeType.Percent, 100.0F))
        footer.ColumnStyles.Clear()
        footer.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100.0F))
        footer.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 224.0F))
        footer.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 88.0F))
        PrepareDatabaseCreationControl(btnSaveStep2Setting)
        PrepareDatabaseCreationControl(btnExit)
        btnSaveStep2Setting.Margin = New System.Windows.Forms.Padding(0, 0, 8, 0)
        btnExit.Margin = System.Windows.Forms.Padding.Empty
        btnSaveStep2Setting.Text = "Create DynaMod Database"
        footer.Controls.Add(btnSaveStep2Setting, 1, 0)
        footer.Controls.Add(btnExit, 2, 0)
        Return footer
    End Function

    Private Function DatabaseCreationCard(ByVal name As String) As ServerCard
        Return New ServerCard With {
            .Name = name,
            .Dock = DockStyle.Fill,
            .Padding = New System.Windows.Forms.Padding(10, 8, 10, 8),
            .Margin = New System.Windows.Forms.Padding(0, 0, 0, 8)}
    End Function

    ''' <summary>
    ''' Four columns: caption 132 px, editor 50%, caption 96 px, editor 50%. A field placed at
    ''' column 0 or 2 therefore gets a caption cell and an equal-width editor cell.
    ''' </summary>
    Private Function DatabaseCreationPairedFields() As TableLayoutPanel
        Dim fields As TableLayoutPanel = ServerPresentation.Table(4)
        fields.ColumnStyles.Clear()
        fields.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 132.0F))
        fields.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 50.0F))
        fields.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 96.0F))
        fields.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 50.0F))
        Return fields
    End Function

    ''' <summary>
    ''' Puts the caption at (column, row) and the editor at (column + 1, row). When column is
    ''' greater than 0, the caption gets a 12 px left margin so the right-hand pair is set apart
    ''' from the left-hand editor.
    ''' </summary>
    Private Sub AddDatabaseCreationField(ByVal fields As TableLayoutPanel, ByVal caption As LabelControl, ByVal editor As Control, ByVal captionText As String, ByVal column As Integer, ByVal row As Integer)
        PrepareDatabaseCreationControl(caption)
        PrepareDatabaseCreationControl(editor)
        caption.Text = captionText
        If column > 0 Then
            ' Set after PrepareDatabaseCreationControl, which clears label margins; setting it
            ' earlier would be overwritten.
            caption.Margin = New System.Windows.Forms.Padding(12, 0, 0, 0)
        End If
        fields.Controls.Add(caption, column, row)
        fields.Controls.Add(editor, column + 1, row)
    End Sub

    ''' <summary>
    ''' Detaches a control from its designer parent and makes it fill its table cell. Labels lose
    ''' auto-size and are vertically centred. DevExpress editors lose AutoHeight so they stretch to
    ''' the row height instead of keeping their natural height.
    ''' </summary>
    Private Sub PrepareDatabaseCreationControl(ByVal targetControl As Control)
        targetControl.Parent = Nothing
        targetControl.Dock = DockStyle.Fill
        targetControl.Margin = New System.Windows.Forms.Padding(0, 3, 0, 3)
        targetControl.Font = Me.Font
        Dim captionLabel As LabelControl = TryCast(targetControl, LabelControl)
        If captionLabel IsNot Nothing Then
            captionLabel.AutoSizeMode = LabelAutoSizeMode.None
            captionLabel.Margin = System.Windows.Forms.Padding.Empty
            captionLabel.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        End If
        Dim editor As BaseEdit = TryCast(targetControl, BaseEdit)
        If editor IsNot Nothing Then
            editor.Properties.AutoHeight = False
        End If
    End Sub

    ''' <summary>
    ''' Gives all three buttons the surface colour and the text colour, then overrides two of them.
    ''' The test button gets a fixed light fill, and its hover colour is used only when the surface
    ''' is light. The create button always gets its own fill and white text, including on hover.
    ''' </summary>
    Private Sub StyleDatabaseCreationButtons()
        Dim isDarkSurface As Boolean
        Dim buttons As SimpleButton() = New SimpleButton() {btnTestDatabaseConnection, btnSaveStep2Setting, btnExit}
        For Each button As SimpleButton In buttons
            button.Cursor = Cursors.Hand
            button.ImageOptions.Image = Nothing
            button.Appearance.BackColor = ServerUiStyle.SurfaceColor
            button.Appearance.ForeColor = ServerUiStyle.TextColor
            button.Appearance.Options.UseBackColor = True
            button.Appearance.Options.UseForeColor = True
        Next

        ' Example: a surface with brightness 0.2 counts as dark, so the test button keeps the
        ' surface colour and its hover colour is switched off.
        isDarkSurface = ServerUiStyle.SurfaceColor.GetBrightness() < 0.5F
        If Not isDarkSurface Then
            btnTestDatabaseConnection.Appearance.BackColor = Color.FromArgb(226, 232, 240)
        End If
        btnTestDatabaseConnection.AppearanceHovered.BackColor = Color.FromArgb(203, 213, 225)
        btnTestDatabaseConnection.AppearanceHovered.Options.UseBackColor = Not isDarkSurface

        btnSaveStep2Setting.Appearance.BackColor = Color.FromArgb(0, 139, 148)
        btnSaveStep2Setting.Appearance.ForeColor = Color.White
        btnSaveStep2Setting.AppearanceHovered.BackColor = Color.FromArgb(0, 121, 130)
        btnSaveStep2Setting.AppearanceHovered.ForeColor = Color.White
        btnSaveStep2Setting.AppearanceHovered.Options.UseBackColor = True
        btnSaveStep2Setting.AppearanceHovered.Options.UseForeColor = True
    End Sub

    ''' <summary>
    ''' The connection properties below return an empty string when the editor value is null, so
    ''' getConnectionString never receives Nothing.
    ''' </summary>
    Public ReadOnly Property DatabaseInstanceName() As String
        Get
            If cboSQLServerInstanceName.EditValue IsNot Nothing Then
                Return cboSQLServerInstanceName.EditValue.ToString
            End If
            Return String.Empty
        End Get
    End Property

    Public ReadOnly Property DatabaseName() As String
        Get
            If cboDatabaseName.EditValue IsNot Nothing Then
                Return cboDatabaseName.EditValue.ToString
            End If
            Return String.Empty
        End Get
    End Property

    Public ReadOnly Property UserName() As String
        Get
            If txtUserName.EditValue IsNot Nothing Then
                Return txtUserName.EditValue.ToString
            End If
            Return String.Empty
        End Get
    End Property

    Public ReadOnly Property Password() As String
        Get
            If txtPassword.EditValue IsNot Nothing Then
                Return txtPassword.EditValue.ToString
            End If
            Return String.Empty
        End Get
    End Property

    Public ReadOnly Property IsIntegratedSecurity() As Boolean
        Get
            Return chkIntegratedSecurity.Checked
        End Get
    End Property

    ''' <summary>
    ''' Trimmed, so names that differ only by surrounding spaces are checked and restored as the
    ''' same name.
    ''' </summary>
    Public ReadOnly Property DatabaseNameRestoreAs() As String
        Get
            Return txtRestoreAsDBName.Text.Trim
        End Get
    End Property

    Public ReadOnly Property IsNewDatabaseAdded() As Boolean
        Get
            Return FIsNewDatabaseAdded
        End Get
    End Property

    ''' <summary>
    ''' Order matters. The designer controls must exist before they are restyled, and DoLoadData
    ''' fills dsMaster before any alias check. The defaults from SmartServerEmbeddedDB are assigned
    ''' last, which raises the EditValueChanged handlers that rebuild the connection string.
    ''' </summary>
    Sub New()
        Me.InitializeComponent()
        ApplyDatabaseCreationStyle()
        Me.DoLoadData()

        servers = System.Data.Sql.SqlDataSourceEnumerator.Instance
        tableServers = New DataTable()

        ' Reloads the stored master-connection details so the defaults below reflect what was last
        ' saved.
        SmartServerEmbeddedDB.Instance.RefreshPropertyDatabaseConnectionDetail()
        cboSQLServerInstanceName.EditValue = SmartServerEmbeddedDB.Instance.DatabaseInstance
        ' Always starts on master, because the engine connection is used to check for and restore
        ' databases, not to open the alias database.
        cboDatabaseName.EditValue = "master"
        txtUserName.EditValue = SmartServerEmbeddedDB.Instance.DatabaseUserName
        txtPassword.EditValue = SmartServerEmbeddedDB.Instance.DatabasePassword
        ' The stored flag is the text "Y" or "N" (see getYNFromBoolean); any other value leaves
        ' the box unchecked.
        chkIntegratedSecurity.Checked = SmartServerEmbeddedDB.Instance.DatabaseIsIntegratedSecurity.Equals("Y")
    End Sub

    ''' <summary>
    ''' On the first click the network is enumerated and each server is added to the drop-down. A
    ''' default instance appears as "SRV01"; a named one appears as "SRV01\SQLEXPRESS". If the
    ''' enumeration returns no rows the table stays empty, so the next click searches again.
    ''' </summary>
    Private Sub cboSQLServerInstanceName_ButtonClick(ByVal sender As System.Object,
                                                     ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) _
                                                     Handles cboSQLServerInstanceName.ButtonClick
        If tableServers.Rows.Count = 0 Then
            Try
                ' Shown in the editor only while GetDataSources blocks. Finally restores the
                ' stored instance name whether or not the enumeration succeeded.
                cboSQLServerInstanceName.EditValue = "Retrieving...please wait."
                tableServers = servers.GetDataSources
                Dim list As New List(Of String)
                For Each row As DataRow In tableServers.Rows
                    If String.IsNullOrEmpty(row("InstanceName").ToString) Then
                        list.Add(row("ServerName").ToString)
                    Else
                        list.Add(row("ServerName") & "\" & row("InstanceName"))
                    End If
                Next
                cboSQLServerInstanceName.Properties.Items.AddRange(list)
            Finally
                cboSQLServerInstanceName.EditValue = SmartServerEmbeddedDB.Instance.DatabaseInstance
            End Try
        End If
    End Sub

    ''' <summary>
    ''' With integrated security the text is formatted directly, for example "Data
    ''' Source=SRV01;Initial Catalog=master;Integrated Security=True". Otherwise
    ''' SqlConnectionStringBuilder assembles the instance, catalog, user and password with
    ''' PersistSecurityInfo on.
    ''' </summary>
    Private Function getConnectionString() As String
        Dim strConnectionString As String = String.Empty

        If Me.IsIntegratedSecurity Then
            strConnectionString = String.Format("Data Source={0};Initial Catalog={1};Integrated Security=True", Me.DatabaseInstanceName, Me.DatabaseName)
        Else
            Dim builder As New System.Data.SqlClient.SqlConnectionStringBuilder
            builder.DataSource = Me.DatabaseInstanceName
            builder.InitialCatalog = Me.DatabaseName
            builder.PersistSecurityInfo = True
            builder.UserID = Me.UserName
            builder.Password = Me.Password
            strConnectionString = builder.ConnectionString
        End If

        Return strConnectionString
    End Function

    ''' <summary>
    ''' Converts to the "Y"/"N" form that SmartServerEmbeddedDB stores and that the rest of this
    ''' class compares against with Equals("Y").
    ''' </summary>
    Private Function getYNFromBoolean(ByVal value As Boolean) As String
        If value = True Then
            Return "Y"
        End If

        Return "N"
    End Function

    ''' <summary>
    ''' Regenerates txtConnectionString from the current fields; called by each credential editor's
    ''' change handler.
    ''' </summary>
    Private Sub ValidateConnectionString()
        txtConnectionString.EditValue = getConnectionString()
    End Sub

    Private Sub txtSQLServerInstanceName_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ValidateConnectionString()
    End Sub

    Private Sub txtDatabaseName_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ValidateConnectionString()
    End Sub

    Private Sub txtUserName_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUserName.EditValueChanged
        ValidateConnectionString()
    End Sub

    Private Sub txtPassword_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPassword.EditValueChanged
        ValidateConnectionString()
    End Sub

    Private Sub chkIntegratedSecurity_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIntegratedSecurity.EditValueChanged
        ValidateConnectionString()
    End Sub

    ''' <summary>
    ''' The entered details are saved as the "Default Master DB" entry and reloaded before the
    ''' connection is tried, so even a failed test replaces the stored details. ReInitInstance
    ''' points the shared SmartSQLClient at the new string, which later calls in this class rely on.
    ''' </summary>
    Private Function TestDatabaseConnection() As Boolean
        Dim bIsConnected As Boolean = False

        ' The stored database name comes from the combo's Text, while the connection string uses
        ' its EditValue through DatabaseName.
        SmartServerEmbeddedDB.Instance.WritePropertyDatabaseConnectionDetail(
            "Default Master DB",
            Me.DatabaseInstanceName,
            cboDatabaseName.Text,
            Me.UserName,
            Me.Password,
            getYNFromBoolean(Me.IsIntegratedSecurity),
            getConnectionString())

        SmartServerEmbeddedDB.Instance.RefreshPropertyDatabaseConnectionDetail()

        SmartSQLClient.ReInitInstance(getConnectionString)
        If SmartSQLClient.Instance.TestConnection Then
            'Connect to master successfully
            RefreshLabelStatus("Success to connect to database: " + Me.DatabaseName, True)
            bIsConnected = True
        Else
            'Unable to connect to master
            RefreshLabelStatus("Failed to connect to database: " + Me.DatabaseName, False)
            bIsConnected = False
        End If

        Return bIsConnected
    End Function

    Private Sub btnTestDatabaseConnection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTestDatabaseConnection.Click
        TestDatabaseConnection()
    End Sub

    Private Sub btnSaveStep2Setting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveStep2Setting.Click
        DoCreateNewDatabase()
    End Sub

    ''' <summary>
    ''' Writes the message to the status label: green for success, red for failure.
    ''' </summary>
    Private Sub RefreshLabelStatus(ByVal strMessage As String, ByVal bIsSuccess As Boolean)
        lblConnectStatus2.Text = strMessage

        If bIsSuccess = True Then
            lblConnectStatus2.Appearance.ForeColor = Color.Green
        Else
            lblConnectStatus2.Appearance.ForeColor = Color.Red
        End If
    End Sub

    ''' <summary>
    ''' The path picked here only needs to fill the field to pass validation. DoCreateNewDatabase
    ''' replaces it with the bundled archive that matches the engine version.
    ''' </summary>
    Private Sub txtSourceFile_ButtonClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles txtSourceFile.ButtonClick
        oDlgSelectDBBackupFile.DefaultExt = "zip"
        oDlgSelectDBBackupFile.Multiselect = False
        oDlgSelectDBBackupFile.InitialDirectory = Application.StartupPath

        If oDlgSelectDBBackupFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtSourceFile.EditValue = oDlgSelectDBBackupFile.FileName
        End If
    End Sub

    Private Sub txtDataFilePath_ButtonClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles txtDataFilePath.ButtonClick
        If fbDlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtDataFilePath.EditValue = fbDlg.SelectedPath
        End If
    End Sub

    ''' <summary>
    ''' Copies the alias into the restore-as name on every alias edit, overwriting any name typed
    ''' there earlier.
    ''' </summary>
    Private Sub txtAliasName_EditValueChanged(sender As Object, e As EventArgs) Handles txtAliasName.EditValueChanged
        txtRestoreAsDBName.Text = txtAliasName.Text
    End Sub

    ''' <summary>
    ''' Reads the alias file next to the executable and copies its tables into dsMaster. For
    ''' example, directory C:\App and assembly SmartIMS give C:\App\SmartIMS.daConnections. Rows are
    ''' cleared first, so calling it again does not duplicate entries.
    ''' </summary>
    Private Sub DoLoadData()
        Dim objDALoader As New SmartDaConnection(String.Format("{0}\{1}{2}", My.Application.Info.DirectoryPath, My.Application.Info.AssemblyName, ".daConnections"))

        dsMaster.Tables("ConnectionMaster").Rows.Clear()
        dsMaster.Tables("ConnectionDetail").Rows.Clear()

        For Each drMaster As DataRow In objDALoader.DtMaster.Rows
            dsMaster.Tables("ConnectionMaster").ImportRow(drMaster)
        Next
        For Each drConnection As DataRow In objDALoader.DtConnection.Rows
            dsMaster.Tables("ConnectionDetail").ImportRow(drConnection)
        Next
    End Sub

    ''' <summary>
    ''' Builds a Name filter through SmartSQLClientCommand and runs it with DataTable.Select against
    ''' the aliases loaded by DoLoadData. Any matching row counts as a duplicate.
    ''' </summary>
    Private Function IsAliasNameExists(ByVal paramAliasName As String) As Boolean
        Dim bResult As Boolean = False

        Dim oDBCommand As New SmartSQLClientCommand("Name=@Name#s")
        oDBCommand.SetParameter("Name", paramAliasName)
        Dim drResult() As DataRow = dsMaster.Tables("ConnectionDetail").Select(oDBCommand.GenerateScript(oDBCommand.SQL))
        If drResult.Length > 0 Then
            'Record found
            bResult = True
        Else
            bResult = False
        End If

        Return bResult
    End Function

    ''' <summary>
    ''' Checks run in this order: alias, source file, restore-as name, folder, alias uniqueness.
    ''' Each failure focuses the field, shows a prompt and returns before any database work is done.
    ''' Only after all of them pass are the engine details saved and the connection tried.
    ''' </summary>
    Private Sub DoCreateNewDatabase()
        ' Trimmed in place so the empty check and the duplicate lookup both see the value that is
        ' later saved.
        txtAliasName.Text = txtAliasName.Text.Trim
        If txtAliasName.Text = String.Empty Then
            txtAliasName.Focus()
            ServerPrompts.ShowDatabase(Me, "Please input 'Connection Alias Name'.", "Connection Aliase Name", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        If txtSourceFile.Text = String.Empty Then
            txtSourceFile.Focus()
            ServerPrompts.ShowDatabase(Me, "Please input 'Source File Name'.", "Create New Database", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        txtRestoreAsDBName.Text = txtRestoreAsDBName.Text.Trim
        If txtRestoreAsDBName.Text = String.Empty Then
            txtRestoreAsDBName.Focus()
            ServerPrompts.ShowDatabase(Me, "Please input 'Restore As Database Name'.", "Create New Database", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        If txtDataFilePath.Text = String.Empty Then
            txtDataFilePath.Focus()
            ServerPrompts.ShowDatabase(Me, "Please input 'Install Database to Folder'.", "Create New Database", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        If IsAliasNameExists(txtAliasName.Text) Then
            txtAliasName.Focus()
            ServerPrompts.ShowDatabase(Me, String.Format("Connection Alias Name [{0}] already exists.{1}Please change to another name.", txtAliasName.Text, vbNewLine), "Connection Aliase Name", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        ' Same save-and-reconnect sequence as TestDatabaseConnection. The SMO connection below
        ' reads the values back from SmartServerEmbeddedDB, so this refresh must come first.
        SmartServerEmbeddedDB.Instance.WritePropertyDatabaseConnectionDetail(
            "Default Master DB",
            Me.DatabaseInstanceName,
            cboDatabaseName.Text,
            Me.UserName,
            Me.Password,
            getYNFromBoolean(Me.IsIntegratedSecurity),
            getConnectionString())

        SmartServerEmbeddedDB.Instance.RefreshPropertyDatabaseConnectionDetail()

        SmartSQLClient.ReInitInstance(getConnectionString)
        ' Everything below runs only if the master connection succeeds.
        If SmartSQLClient.Instance.TestConnection Then
            'Connect to SQL server Master successfully
            If SmartSQLClient.Instance.IsDatabaseExists(Me.DatabaseNameRestoreAs) Then
                'Show Exist Database Already
                ServerPrompts.ShowDatabase(Me, String.Format("Database {0} already exists.{1}System does not allowed to restore the database.", Me.DatabaseNameRestoreAs, vbNewLine), "Create New Database", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            ' A separate SMO connection is used only to read the engine's major version, with the
            ' same instance and login as the stored master details.
            Dim oServerConnection As New Microsoft.SqlServer.Management.Common.ServerConnection
            oServerConnection.ServerInstance = SmartServerEmbeddedDB.Instance.DatabaseInstance
            If SmartServerEmbeddedDB.Instance.DatabaseIsIntegratedSecurity.Equals("Y") Then
                oServerConnection.LoginSecure = True
            Else
                oServerConnection.LoginSecure = False
                oServerConnection.Login = SmartServerEmbeddedDB.Instance.DatabaseUserName
                oServerConnection.Password = SmartServerEmbeddedDB.Instance.DatabasePassword
            End If
            Dim oObjServer As New Microsoft.SqlServer.Management.Smo.Server(oServerConnection)
            ' Major versions 9 and 10 select one bundled archive and 11 or higher selects the
            ' other, both in the startup folder. Anything below 9 stops with an error. The user's
            ' chosen source file is replaced in every case that continues.
            If oObjServer.Information.VersionMajor <= 10 And oObjServer.Information.VersionMajor >= 9 Then
                'Use SQL Server 2005 backup file 
                txtSourceFile.Text = String.Format("{0}\{1}", Application.StartupPath, "DynaMod_SQL2005.zip")
            Else
                If oObjServer.Information.VersionMajor >= 11 Then
                    'Use SQL Server 2008 R2 or above backup file 
                    txtSourceFile.Text = String.Format("{0}\{1}", Application.StartupPath, "DynaMod_SQL2008R2.zip")
                Else
                    'Database Engine Version does not match
                    ServerPrompts.ShowDatabase(Me, "Database Engine Version does not support for this process. Please use SQL Server 2005 or above.", "Create New Database", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If
            End If

            ' Checks the archive picked above, not the path the user browsed to.
            If File.Exists(txtSourceFile.Text) = False Then
                ServerPrompts.ShowDatabase(Me, String.Format("Unable to create new database due to source file not found.{0}{0}{1}", vbNewLine, txtSourceFile.Text), "Create New Database", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            If ServerPrompts.ShowDatabase(Me, "Create database now?", "Database Creation", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                Me.RefreshLabelStatus("Please wait while unzip the source file for restoration...", True)

                ' Extracts the whole archive into the startup folder and replaces existing files.
                ' The archive also lives there, so the backup lands beside it.
                Using zf As New ComponentSoft.Compression.Zip(txtSourceFile.Text)
                    Dim zto As New ComponentSoft.IO.TransferOptions(False, True, True, "*.xml", ComponentSoft.IO.FileExistsResolveAction.Replace)
                    zf.ExtractAll(Application.StartupPath, zto)
                    zf.Close()
                End Using

                ' The backup path is the archive path with ".zip" replaced by ".bak". For example,
                ' C:\App\X_SQL2008R2.zip becomes C:\App\X_SQL2008R2.bak, so the archive must
                ' contain a backup with that base name.
                Dim strBackupFile As String = txtSourceFile.Text.Replace(".zip", ".bak")
                Dim oRestoreHelper As New SmartIMS.SqlServerBackupRestore.RestoreHelper

                Try
                    ' CreateDirectory does nothing if the folder already exists, and it creates
                    ' any missing parent folders.
                    System.IO.Directory.CreateDirectory(txtDataFilePath.Text)

                    ' The create button is disabled for the whole restore and re-enabled in
                    ' Finally, whatever the outcome.
                    btnSaveStep2Setting.Enabled = False
                    Me.RefreshLabelStatus("Please wait while installing the database...", True)
                    ' DoEvents lets the status text repaint before the blocking restore starts.
                    System.Windows.Forms.Application.DoEvents()
                    ' Restores through the shared SmartSQLClient connection and passes the same
                    ' folder for both file locations. pbarRestore is handed in so the restore can
                    ' report its progress.
                    oRestoreHelper.RestoreDatabase(Me.DatabaseNameRestoreAs, strBackupFile, SmartSQLClient.Instance.SmartSQLClientConnection, txtDataFilePath.EditValue.ToString, txtDataFilePath.EditValue.ToString, "SmartIMS", "SmartIMS_log", pbarRestore)

                    'Save connection to .daConnections
                    Try
                        ' Kept in its own Try, so a failure to save the alias only shows an error.
                        ' The restored database stays, and success is still reported.
                        Dim drNewRow As DataRow = dsMaster.Tables("ConnectionDetail").NewRow()

                        drNewRow("Name") = txtAliasName.Text
                        drNewRow("Description") = txtAliasDescription.Text
                        drNewRow("Default") = "False"
                        drNewRow("ConnectionType") = "MSSQL"

                        Dim sConnectionString As String = String.Empty
                        If SmartServerEmbeddedDB.Instance.DatabaseIsIntegratedSecurity.Equals("Y") Then
                            ' Alias connection strings use a "MSSQL.NET?" prefix followed by
                            ' key/value pairs. The integrated-security form leaves UserID and
                            ' Password blank and adds SSPI; the other form embeds the stored
                            ' login.
                            sConnectionString = String.Format("MSSQL.NET?Server={0};Database={1};UserID=;Password=;Integrated Security=SSPI", SmartServerEmbeddedDB.Instance.DatabaseInstance, Me.DatabaseNameRestoreAs)
                        Else
                            sConnectionString = String.Format("MSSQL.NET?Server={0};Database={1};UserID={2};Password={3}", SmartServerEmbeddedDB.Instance.DatabaseInstance, Me.DatabaseNameRestoreAs, SmartServerEmbeddedDB.Instance.DatabaseUserName, SmartServerEmbeddedDB.Instance.DatabasePassword)
                        End If
                        drNewRow("ConnectionString") = sConnectionString
                        dsMaster.Tables("ConnectionDetail").Rows.Add(drNewRow)

                        ' Changes are accepted so the new row is no longer pending before the
                        ' whole dataset is written out by CreateXML.
                        dsMaster.Tables("ConnectionDetail").AcceptChanges()
                        dsMaster.AcceptChanges()

                        'Save
                        SmartDaConnection.CreateXML(dsMaster)
                    Catch ex As Exception
                        ServerPrompts.ShowDatabase(Me, ex.Message, "Save Connection Settings", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                    End Try
                    'End of Save Connection

                    Me.RefreshLabelStatus("Database created successfully.", True)
                    ServerPrompts.ShowDatabase(Me, "Database created sucessfully..", "Database Creation", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    ' Set even if saving the alias failed, because that failure is caught inside;
                    ' the caller only learns that a database was restored.
                    FIsNewDatabaseAdded = True
                Catch ex As Exception
                    ' Reached when the folder, the restore or a prompt throws; the status turns
                    ' red and the exception text is shown.
                    Me.RefreshLabelStatus("Failed to install database.", False)
                    ServerPrompts.ShowDatabase(Me, ex.Message, "Failed to install database", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Finally
                    btnSaveStep2Setting.Enabled = True
                End Try
            End If
        End If
    End Sub

End Class
