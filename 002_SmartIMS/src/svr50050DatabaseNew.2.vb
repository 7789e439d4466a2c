' Provides a setup screen that stores SQL Server connection settings, tests them, and creates a
' new database by restoring a zipped backup. The constructor loads saved connection aliases and
' the stored server settings into the controls. Editing any credential control rebuilds the
' connection string preview. Testing and creating both write the current settings to the embedded
' settings store and reset the shared SQL client, and creation then reads those stored values back
' for the management connection. A successful restore appends a new alias row and rewrites the
' alias file.
Imports SLR2018
Imports System.Data.Sql
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Imports ComponentSoft
Imports System.Data.SqlClient
Imports System.IO

Public Class svr50050DatabaseNew
    Inherits smartScreenBase
    ''' <summary>
    ''' Enumerator used to list visible server instances; its result is cached in tableServers so
    ''' the network scan runs only while that table has no rows.
    ''' </summary>
    Private servers As SqlDataSourceEnumerator
    Private tableServers As DataTable
    ''' <summary>
    ''' Stays False until a restore finishes without throwing, and is exposed through
    ''' IsNewDatabaseAdded.
    ''' </summary>
    Private FIsNewDatabaseAdded As Boolean = False
    Private FDatabaseInstanceName As String
    Private FDatabaseName As String
    Private FUserName As String
    Private FPassword As String
    Private FIntegratedSecurity As Boolean

    ReadOnly Property DatabaseInstanceName() As String
        Get
            If cboSQLServerInstanceName.EditValue IsNot Nothing Then
                Return cboSQLServerInstanceName.EditValue.ToString
            Else
                Return String.Empty
            End If
        End Get
    End Property

    ReadOnly Property DatabaseName() As String
        Get
            If cboDatabaseName.EditValue IsNot Nothing Then
                Return cboDatabaseName.EditValue.ToString
            Else
                Return String.Empty
            End If
        End Get
    End Property

    ReadOnly Property UserName() As String
        Get
            If txtUserName.EditValue IsNot Nothing Then
                Return txtUserName.EditValue.ToString
            Else
                Return String.Empty
            End If
        End Get
    End Property

    ReadOnly Property Password() As String
        Get
            If txtPassword.EditValue IsNot Nothing Then
                Return txtPassword.EditValue.ToString
            Else
                Return String.Empty
            End If
        End Get
    End Property

    ReadOnly Property IsIntegratedSecurity() As Boolean
        Get
            Return chkIntegratedSecurity.Checked
        End Get
    End Property

    ''' <summary>
    ''' Trimmed name the backup is restored under; DoCreateNewDatabase also trims the text box
    ''' itself before checking it for emptiness.
    ''' </summary>
    ReadOnly Property DatabaseNameRestoreAs() As String
        Get
            Return txtRestoreAsDBName.Text.Trim
        End Get
    End Property

    ReadOnly Property IsNewDatabaseAdded() As Boolean
        Get
            Return FIsNewDatabaseAdded
        End Get
    End Property

    ''' <summary>
    ''' DoLoadData must run first so the alias table is filled before any duplicate check. The store
    ''' is refreshed before its values are copied into the controls. Setting the user, password and
    ''' check box fires their change handlers, which fills the connection string preview. The
    ''' integrated security flag is stored as "Y" or "N"; any other stored value leaves the box
    ''' unchecked.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        DoLoadData()
        servers = SqlDataSourceEnumerator.Instance
        tableServers = New DataTable

        SmartServerEmbeddedDB.Instance.RefreshPropertyDatabaseConnectionDetail()
        cboSQLServerInstanceName.EditValue = SmartServerEmbeddedDB.Instance.DatabaseInstance
        cboDatabaseName.EditValue = "master"

        txtUserName.EditValue = SmartServerEmbeddedDB.Instance.DatabaseUserName
        txtPassword.EditValue = SmartServerEmbeddedDB.Instance.DatabasePassword
        chkIntegratedSecurity.Checked = (SmartServerEmbeddedDB.Instance.DatabaseIsIntegratedSecurity.Equals("Y"))
    End Sub

    ''' <summary>
    ''' Scans for server instances on the first click only. Each row becomes "Server\Instance", or
    ''' just the server name when the instance column is empty; for example, server HOST with
    ''' instance SQLEXPRESS gives "HOST\SQLEXPRESS". If the scan returns no rows, the next click
    ''' scans again. There is no Catch, so a failed scan still propagates, but Finally first
    ''' replaces the "Retrieving" text with the stored instance name.
    ''' </summary>
    Private Sub cboSQLServerInstanceName_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles cboSQLServerInstanceName.ButtonClick
        If tableServers.Rows.Count = 0 Then
            Try
                cboSQLServerInstanceName.EditValue = "Retrieving...please wait."
                tableServers = servers.GetDataSources()
                Dim list As List(Of String) = New List(Of String)
                For Each rowServer As DataRow In tableServers.Rows
                    If String.IsNullOrEmpty(rowServer.Item("InstanceName").ToString) = True Then
                        list.Add(rowServer.Item("ServerName").ToString)
                    Else
                        list.Add(rowServer.Item("ServerName") & "\" & rowServer.Item("InstanceName"))
                    End If
                Next
                cboSQLServerInstanceName.Properties.Items.AddRange(list)
            Finally
                cboSQLServerInstanceName.EditValue = SmartServerEmbeddedDB.Instance.DatabaseInstance
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Builds the string used by the shared SQL client. The integrated branch formats values
    ''' straight in; for instance ".\X" and database master it gives "Data Source=.\X;Initial
    ''' Catalog=master;Integrated Security=True".
    ''' </summary>
    Private Function getConnectionString() As String
        Dim result As String = String.Empty

        If IsIntegratedSecurity = True Then
            result = String.Format("Data Source={0};Initial Catalog={1};Integrated Security=True", DatabaseInstanceName, DatabaseName)
        Else
            ' Credentials are quoted by the builder when needed. With user sa and password p, the string ends
            ' "User ID=sa;Password=p".
            Dim builder As New SqlConnectionStringBuilder
            builder.DataSource = DatabaseInstanceName
            builder.InitialCatalog = DatabaseName
            builder.PersistSecurityInfo = True
            builder.UserID = UserName
            builder.Password = Password
            result = builder.ConnectionString
        End If

        Return result
    End Function

    ''' <summary>
    ''' Converts a flag to the "Y"/"N" form the settings store keeps, the inverse of the Equals("Y")
    ''' checks elsewhere.
    ''' </summary>
    Private Function getYNFromBoolean(ByVal value As Boolean) As String
        Dim result As String
        If value = True Then
            result = "Y"
        Else
            result = "N"
        End If
        Return result
    End Function

    ''' <summary>
    ''' Does not connect anywhere; it only refreshes the read-only preview box from the current
    ''' control values.
    ''' </summary>
    Private Sub ValidateConnectionString()
        txtConnectionString.EditValue = getConnectionString()
    End Sub

    Private Sub txtSQLServerInstanceName_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ValidateConnectionString()
    End Sub

    Private Sub txtDatabaseName_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ValidateConnectionString()
    End Sub

    Private Sub txtUserName_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUserName.EditValueChanged
        ValidateConnectionString()
    End Sub

    Private Sub txtPassword_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPassword.EditValueChanged
        ValidateConnectionString()
    End Sub

    Private Sub chkIntegratedSecurity_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkIntegratedSecurity.EditValueChanged
        ValidateConnectionString()
    End Sub

    ''' <summary>
    ''' Saves the settings under "Default Master DB" before the test, so they are stored even when
    ''' the connection fails. The store is then refreshed and the shared client is rebuilt, so later
    ''' code that reads either one sees these values. The label turns green or red, and the Boolean
    ''' result is ignored by the button handler.
    ''' </summary>
    Private Function TestDatabaseConnection() As Boolean
        Dim result As Boolean = False

        SmartServerEmbeddedDB.Instance.WritePropertyDatabaseConnectionDetail("Default Master DB", DatabaseInstanceName, cboDatabaseName.Text, UserName, Password, getYNFromBoolean(IsIntegratedSecurity), getConnectionString)
        SmartServerEmbeddedDB.Instance.RefreshPropertyDatabaseConnectionDetail()

        SmartSQLClient.ReInitInstance(getConnectionString)
        If SmartSQLClient.Instance.TestConnection = True Then
            RefreshLabelStatus("Success to connect to database: " & DatabaseName, True)
            result = True
        Else
            RefreshLabelStatus("Failed to connect to database: " & DatabaseName, False)
            result = False
        End If
        Return result
    End Function

    Private Sub btnTestDatabaseConnection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTestDatabaseConnection.Click
        TestDatabaseConnection()
    End Sub

    Private Sub btnSaveStep2Setting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveStep2Setting.Click
        DoCreateNewDatabase()
    End Sub

    Private Sub RefreshLabelStatus(ByVal strMessage As String, ByVal bIsSuccess As Boolean)
        lblConnectStatus2.Text = strMessage
        If bIsSuccess = True Then lblConnectStatus2.Appearance.ForeColor = Color.Green Else lblConnectStatus2.Appearance.ForeColor = Color.Red
    End Sub

    ''' <summary>
    ''' Only prefills the source path; DoCreateNewDatabase later overwrites it with a file chosen by
    ''' server version.
    ''' </summary>
    Private Sub txtSourceFile_ButtonClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles txtSourceFile.ButtonClick
        oDlgSelectDBBackupFile.DefaultExt = "zip"
        oDlgSelectDBBackupFile.Multiselect = False
        oDlgSelectDBBackupFile.InitialDirectory = Application.StartupPath
        If oDlgSelectDBBackupFile.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtSourceFile.EditValue = oDlgSelectDBBackupFile.FileName
        End If
    End Sub

    Private Sub txtDataFilePath_ButtonClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles txtDataFilePath.ButtonClick
        If fbDlg.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtDataFilePath.EditValue = fbDlg.SelectedPath
        End If
    End Sub

    ''' <summary>
    ''' Keeps the restore name in step with the alias; the restore name box can still be edited
    ''' afterwards.
    ''' </summary>
    Private Sub txtAliasName_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAliasName.EditValueChanged
        txtRestoreAsDBName.Text = txtAliasName.Text
    End Sub

    ''' <summary>
    ''' Reads the alias file "&lt;app folder&gt;\&lt;assembly name&gt;.daConnections" and copies its
    ''' master and detail rows into dsMaster. ImportRow copies each row, because a row cannot belong
    ''' to two tables. Clearing first keeps rows from doubling up if this runs again.
    ''' </summary>
    Private Sub DoLoadData()
        Dim smartDA As SmartDaConnection = _
       New SmartDaConnection(String.Format("{0}\{1}{2}", _
                                           My.Application.Info.DirectoryPath, _
                                           My.Application.Info.AssemblyName, _
                                           ".daConnections"))

        dsMaster.Tables("ConnectionMaster").Rows.Clear()
        dsMaster.Tables("ConnectionDetail").Rows.Clear()

        For Each drM As DataRow In smartDA.DtMaster.Rows
            dsMaster.Tables("ConnectionMaster").ImportRow(drM)
        Next

        For Each drC As DataRow In smartDA.DtConnection.Rows
            dsMaster.Tables("ConnectionDetail").ImportRow(drC)
        Next
    End Sub

    ''' <summary>
    ''' Uses the command's generated script as a DataTable.Select filter over the in-memory
    ''' ConnectionDetail rows, so only aliases loaded by DoLoadData or added in this session are
    ''' checked. Any matching row counts as a duplicate.
    ''' </summary>
    Private Function IsAliasNameExists(ByVal paramAliasName As String) As Boolean
        Dim result As Boolean = False
        Dim sdc As New SmartSQLClientCommand("Name=@Name#s")
        sdc.SetParameter("Name", paramAliasName)

        If dsMaster.Tables("ConnectionDetail").Select(sdc.GenerateScript(sdc.SQL)).Length > 0 Then
            result = True
        Else
            result = False
        End If

        Return result
    End Function

    ''' <summary>
    ''' Checks the inputs in a fixed order and stops at the first failure, after focusing that
    ''' field. The alias duplicate check comes last because it needs the trimmed alias.
    ''' </summary>
    Private Sub DoCreateNewDatabase()
        txtAliasName.Text = txtAliasName.Text.Trim
        If txtAliasName.Text = String.Empty Then
            txtAliasName.Focus()
            MessageBox.Show("Please input 'Connection Alias Name'.", "Connection Aliase Name", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        If txtSourceFile.Text = String.Empty Then
            txtSourceFile.Focus()
            MessageBox.Show("Please input 'Source File Name'.", "Create New Database", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        txtRestoreAsDBName.Text = txtRestoreAsDBName.Text.Trim
        If txtRestoreAsDBName.Text = String.Empty Then
            txtRestoreAsDBName.Focus()
            MessageBox.Show("Please input 'Restore As Database Name'.", "Create New Database", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        If txtDataFilePath.Text = String.Empty Then
            txtDataFilePath.Focus()
            MessageBox.Show("Please input 'Install Database to Folder'.", "Create New Database", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        If IsAliasNameExists(txtAliasName.Text) = True Then
            txtAliasName.Focus()
            MessageBox.Show(String.Format("Connection Alias Name [{0}] already exists.{1}Please change to another name.", txtAliasName.Text, vbCrLf), _
                            "Connection Aliase Name", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' Same save-then-reset steps as TestDatabaseConnection. The management connection below
        ' takes its instance and credentials from the store, not from the controls, so the refresh
        ' has to come first.
        SmartServerEmbeddedDB.Instance.WritePropertyDatabaseConnectionDetail("Default Master DB", DatabaseInstanceName, cboDatabaseName.Text, UserName, Password, getYNFromBoolean(IsIntegratedSecurity), getConnectionString)
        SmartServerEmbeddedDB.Instance.RefreshPropertyDatabaseConnectionDetail()

        SmartSQLClient.ReInitInstance(getConnectionString)
        If SmartSQLClient.Instance.TestConnection = True Then
            ' Refuses to restore over an existing database of the target name.
            If SmartSQLClient.Instance.IsDatabaseExists(Me.DatabaseNameRestoreAs) = True Then
                MessageBox.Show(String.Format("Database {0} already exists.{1}System does not allowed to restore the database.", Me.DatabaseNameRestoreAs, vbCrLf), "Create New Database", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            ' Integrated security uses the Windows login; otherwise the stored user name and
            ' password are supplied.
            Dim sc As ServerConnection = New ServerConnection()
            sc.ServerInstance = SmartServerEmbeddedDB.Instance.DatabaseInstance
            If SmartServerEmbeddedDB.Instance.DatabaseIsIntegratedSecurity.Equals("Y") = True Then
                sc.LoginSecure = True
            Else
                sc.LoginSecure = False
                sc.Login = SmartServerEmbeddedDB.Instance.DatabaseUserName
                sc.Password = SmartServerEmbeddedDB.Instance.DatabasePassword
            End If

            Dim server As Server = New Server(sc)
            ' Picks the archive by the server major version: 9 or 10 selects the first file, 11 or
            ' higher selects the second, and anything below 9 stops with an error. For example,
            ' major version 12 takes the ElseIf branch. This replaces whatever path the user
            ' chose, so that path only had to be non-empty.
            If server.Information.VersionMajor <= 10 And server.Information.VersionMajor >= 9 Then
                'Ensure that installation file is selected (in case of migration purpose)
                txtSourceFile.Text = String.Format("{0}\{1}", Application.StartupPath, "DynaMod_SQL2005.zip")
            ElseIf server.Information.VersionMajor >= 11 Then
                txtSourceFile.Text = String.Format("{0}\{1}", Application.StartupPath, "DynaMod_SQL2008R2.zip")
            Else
                MessageBox.Show("Database Engine Version does not support for this process. Please use SQL Server 2005 or above.", "Create New Database", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' Both archive paths sit in the startup folder, so this fails when the chosen file was
            ' not shipped there.
            If System.IO.File.Exists(txtSourceFile.Text) = False Then
                MessageBox.Show(String.Format("Unable to create new database due to source file not found.{0}{0}{1}", vbCrLf, txtSourceFile.Text), "Create New Database", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            If MessageBox.Show("Create database now?", "Database Creation", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                RefreshLabelStatus("Please wait while unzip the source file for restoration...", True)
                Using z As ComponentSoft.Compression.Zip = New ComponentSoft.Compression.Zip(txtSourceFile.Text)
                    ' Options for extracting into the startup folder, set to overwrite existing
                    ' files.
                    Dim destOption As New ComponentSoft.IO.TransferOptions(False, True, True, "*.xml", ComponentSoft.IO.FileExistsResolveAction.Overwrite, ComponentSoft.IO.SymlinksResolveAction.Unknown, True)
                    z.ExtractAll(Application.StartupPath, destOption)
                    z.Close()
                End Using

                ' Replace changes every ".zip" in the path, so "<startup>\name.zip" becomes
                ' "<startup>\name.bak". This expects the archive to have unpacked a backup of that
                ' name into the same folder.
                Dim bakFilename As String = txtSourceFile.Text.Replace(".zip", ".bak")

                Dim helper As New SqlServerBackupRestore.RestoreHelper
                Try
                    ' Creates the target folder and any missing parents; an existing folder is
                    ' left as it is.
                    System.IO.Directory.CreateDirectory(txtDataFilePath.Text)

                    ' Disabling the button blocks a second click during the restore, and Finally
                    ' re-enables it whatever happens. DoEvents lets the status label repaint
                    ' before the long call.
                    btnSaveStep2Setting.Enabled = False
                    RefreshLabelStatus("Please wait while installing the database...", True)
                    Application.DoEvents()
                    ' Restores through the shared client's connection, passing the chosen folder
                    ' twice, two fixed names and the progress bar.
                    helper.RestoreDatabase(Me.DatabaseNameRestoreAs, bakFilename, SmartSQLClient.Instance.SmartSQLClientConnection, txtDataFilePath.EditValue.ToString, txtDataFilePath.EditValue.ToString, "SmartIMS", "SmartIMS_log", pbarRestore)

                    'Update the System table NOT the MS table for new DB connection alias
                    Try
                        ' The new alias row is built with the stored instance and credentials and
                        ' the restore name. With integrated security the string looks like
                        ' "MSSQL.NET?Server=<instance>;Database=<name>;UserID=;Password=;Integrated
                        ' Security=SSPI".
                        Dim dr As DataRow = dsMaster.Tables("ConnectionDetail").NewRow
                        dr("Name") = txtAliasName.Text
                        dr("Description") = txtAliasDescription.Text
                        dr("Default") = "False"
                        dr("ConnectionType") = "MSSQL"

                        Dim connString As String = String.Empty
                        If SmartServerEmbeddedDB.Instance.DatabaseIsIntegratedSecurity.Equals("Y") = True Then
                            connString = String.Format("MSSQL.NET?Server={0};Database={1};UserID=;Password=;Integrated Security=SSPI", SmartServerEmbeddedDB.Instance.DatabaseInstance, DatabaseNameRestoreAs)
                        Else
                            connString = String.Format("MSSQL.NET?Server={0};Database={1};UserID={2};Password={3}", SmartServerEmbeddedDB.Instance.DatabaseInstance, DatabaseNameRestoreAs, SmartServerEmbeddedDB.Instance.DatabaseUserName, SmartServerEmbeddedDB.Instance.DatabasePassword)
                        End If

                        dr("ConnectionString") = connString
                        dsMaster.Tables("ConnectionDetail").Rows.Add(dr)
                        ' Accepting changes before CreateXML means the written file holds the new
                        ' row as an ordinary unchanged row.
                        dsMaster.Tables("ConnectionDetail").AcceptChanges()
                        dsMaster.AcceptChanges()

                        SmartDaConnection.CreateXML(dsMaster)
                    Catch exp As Exception
                        MessageBox.Show(exp.Message, "Save Connection Settings", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try

                    RefreshLabelStatus("Database created successfully.", True)
                    MessageBox.Show("Database created sucessfully..", "Database Creation", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    FIsNewDatabaseAdded = True
                Catch ex As Exception
                    RefreshLabelStatus("Failed to install database.", False)
                    MessageBox.Show(ex.Message, "Failed to install database", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Finally
                    btnSaveStep2Setting.Enabled = True
                End Try
            End If
        End If
    End Sub
End Class
