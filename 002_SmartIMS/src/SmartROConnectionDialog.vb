' Presents a three-step dialog for choosing a SQL Server, credentials and a database, and converts
' between those choices and a connection string of the form driver?Server=..;Database=..;... The
' constructor parses an incoming string into the FCon fields and the editors, then rebuilds the
' form as three cards and a footer. The dropdown buttons fill the server and database lists
' through SqlClient, and two flags make each list load only when it is needed. Closing the form
' copies the editors back into the fields, so buildConnectionString reflects what the user entered
' only after FormClosing has run.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Windows.Forms

Public Class SmartROConnectionDialog
    ''' <summary>
    ''' Parts of the connection string; parseConnectionString and FormClosing fill them and
    ''' buildConnectionString reads them.
    ''' </summary>
    Private FConDriverName As String
    Private FConServerName As String
    Private FConLoginName As String
    Private FConPassword As String
    Private FConDatabaseName As String
    ''' <summary>
    ''' Holds either "Integrated Security=SSPI" or an empty string, and that decides whether
    ''' buildConnectionString writes UserID and Password.
    ''' </summary>
    Private FConParameters As String

    Private FInputConnectionString As String
    ''' <summary>
    ''' Set once the server dropdown has been filled, so the network enumeration runs at most once
    ''' per dialog.
    ''' </summary>
    Private FIsServerInstanceGenerated As Boolean
    'store the state of the process done
    Private FIsDatabaseListGenerated As Boolean
    ''' <summary>
    ''' Styling and sizing are applied after the base OnLoad, which raises the Load event.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        ServerUiStyle.ApplyTo(Me)
        ServerPresentation.FitDialog(Me)
    End Sub

    Private Sub BuildConnectionWizardLayout()
        ' Layout is suspended while the controls are rebuilt and resumed with performLayout True,
        ' so the new tree is laid out once.
        SuspendLayout()
        Font = New Drawing.Font("Segoe UI", 9.0F)
        AutoScaleDimensions = CurrentAutoScaleDimensions
        ' The designer's layout control is hidden, and its editors and buttons are detached from
        ' it and placed in the tables built here.
        lyctrlMaster.Visible = False
        StartPosition = FormStartPosition.CenterParent
        ShowInTaskbar = False
        MinimizeBox = False
        MaximizeBox = False
        FormBorderStyle = FormBorderStyle.FixedDialog
        ClientSize = New Drawing.Size(560, 380)

        Dim Surface As TableLayoutPanel = ServerPresentation.Table(1)
        Surface.TabIndex = 0
        Surface.Tag = "WindowSurface"
        Surface.Padding = New Padding(12, 10, 12, 6)
        Surface.RowCount = 3
        ' The fixed heights of 82 and 142 pixels fit the one-field server card and the three-row
        ' authentication card; the database card takes the rest.
        Surface.RowStyles.Add(New RowStyle(SizeType.Absolute, 82.0F))
        Surface.RowStyles.Add(New RowStyle(SizeType.Absolute, 142.0F))
        Surface.RowStyles.Add(New RowStyle(SizeType.Percent, 100.0F))
        Surface.Controls.Add(BuildWizardServerCard(), 0, 0)
        Surface.Controls.Add(BuildWizardAuthenticationCard(), 0, 1)
        Surface.Controls.Add(BuildWizardDatabaseCard(), 0, 2)

        Dim Footer As Panel = New Panel() _
        With {.Dock = DockStyle.Bottom, .Height = 48, .Padding = New Padding(12, 8, 12, 10), .Tag = "WindowSurface", .TabIndex = 1}
        Dim ActionButtons As TableLayoutPanel

        ' Each footer button is detached from lyctrlMaster and given the same 30-pixel height with
        ' no margin.
        For Each Button As SimpleButton In New SimpleButton() {btnTestConnection, btnOK, btnCancel}
            ServerPresentation.Detach(lyctrlMaster, Button)
            Button.Margin = Padding.Empty
            Button.Height = 30
        Next

        ' Test Connection docks left, while OK and Cancel share a 200-pixel, two-column table
        ' docked right.
        btnTestConnection.Dock = DockStyle.Left
        btnTestConnection.TabIndex = 0
        btnTestConnection.Width = 132
        ActionButtons = ServerPresentation.Table(2)
        ActionButtons.Dock = DockStyle.Right
        ActionButtons.TabIndex = 1
        ActionButtons.Width = 200
        ActionButtons.RowStyles.Add(New RowStyle(SizeType.Percent, 100.0F))
        btnOK.Margin = New Padding(0, 0, 8, 0)
        btnOK.TabIndex = 0
        btnCancel.TabIndex = 1
        btnOK.Appearance.BackColor = Drawing.Color.FromArgb(0, 139, 148)
        btnOK.Appearance.ForeColor = Drawing.Color.White
        btnOK.Appearance.Options.UseBackColor = True
        btnOK.Appearance.Options.UseForeColor = True
        ActionButtons.Controls.Add(btnOK, 0, 0)
        ActionButtons.Controls.Add(btnCancel, 1, 0)
        Footer.Controls.Add(btnTestConnection)
        Footer.Controls.Add(ActionButtons)

        Controls.Add(Footer)
        Controls.Add(Surface)
        ' Bringing Surface to the front of the z-order makes WinForms dock it after the bottom
        ' footer has taken its strip.
        Surface.BringToFront()
        ' Styling is applied again so that it covers the cards and footer created above.
        ServerUiStyle.ApplyTo(Me)
        ResumeLayout(True)
    End Sub

    Private Function BuildWizardServerCard() As Control
        Dim Card As New ServerCard() _
        With {.Dock = DockStyle.Fill, .Padding = New Padding(12, 8, 12, 8), .Margin = New Padding(0, 0, 0, 8)}
        Dim CardLayout As TableLayoutPanel = ServerPresentation.Table(1)

        CardLayout.RowCount = 2
        CardLayout.RowStyles.Add(New RowStyle(SizeType.Absolute, 22.0F))
        CardLayout.RowStyles.Add(New RowStyle(SizeType.Percent, 100.0F))
        CardLayout.Controls.Add(ServerPresentation.Label("1  Server", True), 0, 0)
        CardLayout.Controls.Add(BuildWizardField("Server name", cboServerName), 0, 1)
        Card.Controls.Add(CardLayout)
        Return Card
    End Function

    Private Function BuildWizardAuthenticationCard() As Control
        Dim Card As New ServerCard() _
        With {.Dock = DockStyle.Fill, .Padding = New Padding(12, 8, 12, 8), .Margin = New Padding(0, 0, 0, 8)}
        Dim CardLayout As TableLayoutPanel = ServerPresentation.Table(1)

        ' The four rows are the heading, the login, the password, and the check box in the
        ' remaining space.
        CardLayout.RowCount = 4
        CardLayout.RowStyles.Add(New RowStyle(SizeType.Absolute, 22.0F))
        CardLayout.RowStyles.Add(New RowStyle(SizeType.Absolute, 30.0F))
        CardLayout.RowStyles.Add(New RowStyle(SizeType.Absolute, 30.0F))
        CardLayout.RowStyles.Add(New RowStyle(SizeType.Percent, 100.0F))
        CardLayout.Controls.Add(ServerPresentation.Label("2  Authentication", True), 0, 0)
        CardLayout.Controls.Add(BuildWizardField("Login name", txtUserName), 0, 1)
        CardLayout.Controls.Add(BuildWizardField("Password", txtPassword), 0, 2)
        ServerPresentation.Detach(lyctrlMaster, chkNoLoginRequired)
        chkNoLoginRequired.Properties.Caption = "No login required (Windows authentication)"
        ' The 104-pixel left margin equals the caption column width in BuildWizardField, which
        ' lines the check box up with the editors.
        chkNoLoginRequired.Margin = New Padding(104, 0, 0, 0)
        CardLayout.Controls.Add(chkNoLoginRequired, 0, 3)
        Card.Controls.Add(CardLayout)
        Return Card
    End Function

    Private Function BuildWizardDatabaseCard() As Control
        Dim Card As New ServerCard() _
        With {.Dock = DockStyle.Fill, .Padding = New Padding(12, 8, 12, 8)}
        Dim CardLayout As TableLayoutPanel = ServerPresentation.Table(1)

        CardLayout.RowCount = 2
        CardLayout.RowStyles.Add(New RowStyle(SizeType.Absolute, 22.0F))
        CardLayout.RowStyles.Add(New RowStyle(SizeType.Percent, 100.0F))
        CardLayout.Controls.Add(ServerPresentation.Label("3  Database", True), 0, 0)
        CardLayout.Controls.Add(BuildWizardField("Database", cboDatabase), 0, 1)
        Card.Controls.Add(CardLayout)
        Return Card
    End Function

    ''' <summary>
    ''' Builds one caption-and-editor row, moving the editor out of lyctrlMaster into column 1.
    ''' </summary>
    Private Function BuildWizardField(ByVal caption As String, ByVal editor As BaseEdit) As Control
        Dim Row As TableLayoutPanel = ServerPresentation.Table(2)

        Row.Dock = DockStyle.Top
        Row.Height = 30
        Row.RowStyles.Add(New RowStyle(SizeType.Percent, 100.0F))
        ' The caption column is a fixed 104 pixels wide, so every editor starts at the same x
        ' position.
        Row.ColumnStyles(0).SizeType = SizeType.Absolute
        Row.ColumnStyles(0).Width = 104.0F
        ServerPresentation.Detach(lyctrlMaster, editor)
        editor.Margin = New Padding(0, 2, 0, 2)
        Row.Controls.Add(ServerPresentation.Label(caption, False), 0, 0)
        Row.Controls.Add(editor, 1, 0)
        Return Row
    End Function

    ''' <summary>
    ''' The defaults are driver MSSQL.NET and Windows authentication; a non-empty string overrides
    ''' the server, database and credentials but never FConParameters.
    ''' </summary>
    Public Sub New(ByVal sConStr As String)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        FConDriverName = "MSSQL.NET"
        FConParameters = "Integrated Security=SSPI"
        ' Any parse failure is swallowed. For example, a string with no '?' makes oStrings(1)
        ' throw, which leaves FConDriverName holding the whole string and the editors empty.
        If Not String.IsNullOrEmpty(sConStr) Then
            Try
                parseConnectionString(sConStr)

                cboServerName.Text = FConServerName
                txtUserName.Text = FConLoginName
                txtPassword.Text = FConPassword
                cboDatabase.Text = FConDatabaseName
                ' The check box is ticked when the string carried no UserID.
                chkNoLoginRequired.Checked = String.IsNullOrEmpty(FConLoginName)
            Catch ex As Exception
            End Try
        End If
        ' The layout is built after the editors are filled, whatever the outcome of the parse.
        BuildConnectionWizardLayout()

    End Sub
    ''' <summary>
    ''' Splits once at the first '?' into driver and parameters, then splits each ';' item at its
    ''' first '='. Keys match case-sensitively and unknown keys are ignored. For example,
    ''' "MSSQL.NET?Server=S;Database=D;UserID=u;Password=a=b" gives the password "a=b".
    ''' </summary>
    Private Sub parseConnectionString(ByVal conString As String)
        Dim oStrings As String() = conString.Split(New Char() {"?"c}, 2)

        FConDriverName = oStrings(0)
        Dim p As String() = oStrings(1).Split(";"c)

        For i As Integer = 0 To p.Length - 1
            ' A trailing ';' yields an empty item that matches no key, so x(1) is never read for
            ' it.
            Dim x As String() = p(i).Split(New Char() {"="c}, 2)
            If x(0).Equals("Server") Then
                FConServerName = x(1)
            ElseIf x(0).Equals("Database") Then
                FConDatabaseName = x(1)
            ElseIf x(0).Equals("UserID") Then
                FConLoginName = x(1)
            ElseIf x(0).Equals("Password") Then
                FConPassword = x(1)
            End If
        Next
    End Sub
    ''' <summary>
    ''' VB compares Nothing as equal to String.Empty here. With SSPI, server S and database D give
    ''' "MSSQL.NET?Server=S;Database=D;Integrated Security=SSPI". With empty parameters the result
    ''' is "MSSQL.NET?Server=S;Database=D;UserID=u;Password=p;", where the empty {5} leaves a
    ''' trailing ';'. parseConnectionString reads both forms back.
    ''' </summary>
    Public Function buildConnectionString() As String
        If FConParameters <> String.Empty Then
            Return String.Format("{0}?Server={1};Database={2};{3}", FConDriverName, FConServerName, FConDatabaseName, FConParameters)
        Else
            Return String.Format(
                "{0}?Server={1};Database={2};UserID={3};Password={4};{5}",
                FConDriverName,
                FConServerName,
                FConDatabaseName,
                FConLoginName,
                FConPassword,
                FConParameters
                )
        End If
    End Function
    'Generate the list of sql server instance
    Private Sub generateSQLServerInstance()
        ' GetDataSources queries the network and blocks until the enumeration finishes. Each row
        ' carries a ServerName and an InstanceName, which is empty for a default instance.
        Dim instance As DataTable = SqlDataSourceEnumerator.Instance.GetDataSources()
        'clear the item
        cboServerName.Properties.Items.Clear()
        'add the data to the contrl
        For Each Row As DataRow In instance.Rows
            If String.IsNullOrEmpty(Row("InstanceName").ToString()) Then
                cboServerName.Properties.Items.Add(String.Format("{0}", Row("ServerName").ToString()))
            Else
                ' A named instance is listed as ServerName\InstanceName, for example HOST with
                ' SQLEXPRESS becomes "HOST\SQLEXPRESS".
                cboServerName.Properties.Items.Add(String.Format("{0}\{1}", Row("ServerName").ToString(), Row("InstanceName").ToString()))
            End If

        Next
    End Sub

    'generate the SQL Server database name
    Private Sub generateSQLServerDatabasesList()
        ' Connects to master with the current editors, so the list can be fetched before any
        ' database is chosen; this also records the authentication mode in FConParameters.
        Dim sConStr As String
        If chkNoLoginRequired.Checked Then
            sConStr = String.Format("Data Source={0};Initial Catalog={1};Integrated Security=SSPI;", cboServerName.Text, "master")
            FConParameters = "Integrated Security=SSPI"
        Else
            sConStr = String.Format("Data Source={0};Initial Catalog={1};User Id={2};Password={3}", cboServerName.Text, "master", txtUserName.Text, txtPassword.Text)
            FConParameters = ""
        End If

        Using conn As New SqlConnection(sConStr)
            Try

                Dim sqlCmd As New SqlCommand("Select Name From sys.databases", conn)
                sqlCmd.Connection.Open() 'Open the connection
                'clear the items
                cboDatabase.Properties.Items.Clear()

                Dim READER As SqlDataReader = sqlCmd.ExecuteReader()
                While READER.Read()
                    ' READER(0) is the Name column; the items are sorted once all have been added.
                    cboDatabase.Properties.Items.Add(READER(0))
                End While
                cboDatabase.Properties.Sorted = True
                ' A successful load marks the list as current until the server text changes.
                FIsDatabaseListGenerated = True
            Catch ex As Exception
                ' A failed load clears the flag and shows the SqlClient error text.
                FIsDatabaseListGenerated = False
                ServerMessageBox.Show(ex.Message, "", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
            End Try
        End Using

    End Sub
    'test the connection
    Private Function testConnection() As Boolean
        ' Opens a connection to the chosen database rather than master, so it checks access to
        ' that catalog; with Windows authentication the login fields are cleared first.
        Dim ConnString As String
        Dim Result As Boolean
        If chkNoLoginRequired.Checked Then
            txtUserName.Text = String.Empty
            txtPassword.Text = String.Empty
            ConnString = String.Format("Data Source={0};Initial Catalog={1};Integrated Security=SSPI;", cboServerName.Text, cboDatabase.Text)
            FConParameters = "Integrated Security=SSPI"
        Else
            ConnString = String.Format("Data Source={0};Initial Catalog={1};User Id={2};Password={3}", cboServerName.Text, cboDatabase.Text, txtUserName.Text, txtPassword.Text)
            FConParameters = ""
        End If

        Using Connect As New SqlConnection(ConnString)
            Try
                Connect.Open()
                'test connection successfully
                Result = True
            Catch ex As Exception
                Result = False
                ' On failure the exception text is shown, and the method returns False.
                ServerMessageBox.Show(ex.Message, "Test Connection", Windows.Forms.MessageBoxButtons.OK,
                                      Windows.Forms.MessageBoxIcon.Error, Windows.Forms.MessageBoxDefaultButton.Button1)
            End Try
        End Using
        Return Result
    End Function

    Private Sub cboServerName_ButtonClick(ByVal sender As Object, ByVal e As ButtonPressedEventArgs) Handles cboServerName.ButtonClick
        ' Each dropdown button only fills its list when that list's flag is False.
        If Not FIsServerInstanceGenerated Then
            generateSQLServerInstance()
            FIsServerInstanceGenerated = True
        End If
    End Sub

    Private Sub cboDatabase_Properties_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles cboDatabase.Properties.ButtonClick
        If Not FIsDatabaseListGenerated Then
            generateSQLServerDatabasesList()
            FIsDatabaseListGenerated = True
        End If
    End Sub

    ''' <summary>
    ''' Any change of the server text invalidates the database list, so the next dropdown click
    ''' queries the new server.
    ''' </summary>
    Private Sub cboServerName_Properties_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboServerName.Properties.EditValueChanged
        FIsDatabaseListGenerated = False
    End Sub

    Private Sub btnTestConnection_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnTestConnection.Click
        If testConnection() Then
            ServerMessageBox.Show("Test connection succeeded.", "Test Connection", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        End If
    End Sub

    ''' <summary>
    ''' The editors are copied into the fields for every close reason, because neither e.CloseReason
    ''' nor DialogResult is consulted. FConParameters then selects which form buildConnectionString
    ''' writes.
    ''' </summary>
    Private Sub SmartROConnectionDialog_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        FConDatabaseName = cboDatabase.Text
        FConServerName = cboServerName.Text
        If Me.chkNoLoginRequired.Checked Then
            ' With the check box ticked these are normally empty, because checking it clears both
            ' editors.
            FConLoginName = txtUserName.Text
            FConPassword = txtPassword.Text
            FConParameters = "Integrated Security=SSPI"
        Else
            FConLoginName = txtUserName.Text
            FConPassword = txtPassword.Text
            FConParameters = ""
        End If
    End Sub

    Private Sub chkNoLoginRequired_CheckStateChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkNoLoginRequired.CheckStateChanged
        ' Clearing the editors keeps credentials out of a Windows-authentication string;
        ' unchecking leaves them empty for the user to fill.
        If chkNoLoginRequired.Checked Then
            txtUserName.Text = String.Empty
            txtPassword.Text = String.Empty
        End If
    End Sub
End Class
