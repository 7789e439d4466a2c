''' <summary>
''' Reads and writes the server's settings, which are kept as a DataSet in an XML file in the
''' application directory. Each getter reloads the whole file through LoadDataset and reads row 0 of
''' the AcServerApplication table, falling back to a fixed default when the column is absent or the
''' read fails. Each updater reloads the file, adds any missing column, sets row 0 and rewrites the
''' whole file to Instance.DatasetFile, so the path set on the shared instance decides where saves
''' land. Database connection details sit in a separate DBConnection table:
''' RefreshPropertyDatabaseConnectionDetail copies its first row into the properties, and
''' WritePropertyDatabaseConnectionDetail stores values passed in. Most failures are shown in a
''' ServerMessageBox and turned into a default result, but retrieveSmartUpdaterPath and the restart
''' methods other than UpdateRestartSetting fail silently.
''' </summary>
Public Class SmartServerEmbeddedDB

    ''' <summary>
    ''' The shared object handed out by Instance. It is created on the first call and then kept for
    ''' the life of the process.
    ''' </summary>
    Private Shared FInstance As SmartServerEmbeddedDB
    ''' <summary>
    ''' The path resolves to {AppDir}\SmartIMSServer.dat. A sibling file with ".default" appended is
    ''' copied into place only by RefreshPropertyDatabaseConnectionDetail; every other method
    ''' expects this file to already exist.
    ''' </summary>
    Private FDatasetFile As String = My.Application.Info.DirectoryPath & "\" & "SmartIMSServer" & ".dat"
    ''' <summary>
    ''' Overwritten with a fresh load at the start of every getter and updater, so it only ever
    ''' holds the last snapshot read. No method relies on its contents from an earlier call.
    ''' </summary>
    Private FEmbeddedDataset As DataSet = New DataSet
    ''' <summary>
    ''' These seven fields back the connection properties. Only
    ''' RefreshPropertyDatabaseConnectionDetail fills them from the file, and
    ''' WritePropertyDatabaseConnectionDetail does not update them.
    ''' </summary>
    Private FDatabaseConnectionName As String
    Private FDatabaseInstance As String
    Private FDatabaseName As String
    Private FDatabaseUserName As String
    Private FDatabasePassword As String
    ''' <summary>
    ''' Held as text rather than Boolean; the row seeded by this class stores "Y" here.
    ''' </summary>
    Private FDatabaseIsIntegratedSecurity As String
    Private FDatabaseConnectionString As String
    ''' <summary>
    ''' Table holding the single settings row (row 0) that the getters and updaters use.
    ''' </summary>
    Private Const FTableAcServerApplication As String = "AcServerApplication"
    Private Const FTableDBConnection As String = "DBConnection"

#Region "Properties"
    ''' <summary>
    ''' Reads in LoadDataset use this instance's value, while saves use Instance.DatasetFile.
    ''' Setting it on the shared instance therefore redirects both reads and writes.
    ''' </summary>
    Public Property DatasetFile As String
        Get
            Return FDatasetFile
        End Get
        Set(value As String)
            FDatasetFile = value
        End Set
    End Property

    ' Common Database Connection Property
    Public Property DatabaseConnectionName() As String
        Get
            Return FDatabaseConnectionName
        End Get
        Set(ByVal Value As String)
            FDatabaseConnectionName = Value
        End Set
    End Property

    Public Property DatabaseInstance() As String
        Get
            Return FDatabaseInstance
        End Get
        Set(ByVal Value As String)
            FDatabaseInstance = Value
        End Set
    End Property
    Public Property DatabaseName() As String
        Get
            Return FDatabaseName
        End Get
        Set(ByVal Value As String)
            FDatabaseName = Value
        End Set
    End Property
    Public Property DatabaseUserName() As String
        Get
            Return FDatabaseUserName
        End Get
        Set(ByVal Value As String)
            FDatabaseUserName = Value
        End Set
    End Property
    Public Property DatabasePassword() As String
        Get
            Return FDatabasePassword
        End Get
        Set(ByVal Value As String)
            FDatabasePassword = Value
        End Set
    End Property
    Public Property DatabaseIsIntegratedSecurity() As String
        Get
            Return FDatabaseIsIntegratedSecurity
        End Get
        Set(ByVal Value As String)
            FDatabaseIsIntegratedSecurity = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored exactly as given. It is not rebuilt from the instance, name or credential properties.
    ''' </summary>
    Public Property DatabaseConnectionString() As String
        Get
            Return FDatabaseConnectionString
        End Get
        Set(ByVal Value As String)
            FDatabaseConnectionString = Value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Protected, so outside code must go through Instance. Construction only runs the field
    ''' initializers, which fix the file path.
    ''' </summary>
    Protected Sub New()
        ' EG {AppDir}\{App Name}.dat
    End Sub 'New

    ''' <summary>
    ''' Lazy creation: the first call builds the object, and later calls return that same object.
    ''' </summary>
    Public Shared Function Instance() As SmartServerEmbeddedDB
        If (FInstance Is Nothing) Then
            FInstance = New SmartServerEmbeddedDB
        End If
        Return FInstance
    End Function

    ''' <summary>
    ''' Builds a new DataSet on every call and fills it from the file with ReadXml. A missing or
    ''' malformed file throws, and the caller's Catch handles it. Because WriteXml is called without
    ''' a schema mode, the file carries no column types, so values come back as strings after a
    ''' reload. This is why SessionTimeoutSeconds goes through Convert.ToInt32.
    ''' </summary>
    Private Function LoadDataset() As DataSet
        Dim Result As DataSet = New DataSet
        Result.ReadXml(DatasetFile)
        Return Result
    End Function

    ''' <summary>
    ''' No column check is made, so a missing ServerPort column or table throws. The error is
    ''' reported and an empty string is returned.
    ''' </summary>
    Public Function ServerPort() As String
        Dim Result As String = String.Empty
        Try
            FEmbeddedDataset = LoadDataset()
            Result = FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("ServerPort").ToString
        Catch ex As Exception
            ServerMessageBox.Show(ex.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Returns Nothing for a valid port, otherwise an error message to show the user. For example,
    ''' "8080" gives Nothing; "" or "   " gives the "required" message; "0", "70000", " 80", "+80"
    ''' and "1,000" all give the range message, since NumberStyles.None rejects whitespace, signs
    ''' and separators. Values too large for Integer also fail TryParse and get the range message.
    ''' </summary>
    Public Shared Function PortProblem(ByVal portText As String) As String

        If String.IsNullOrWhiteSpace(portText) Then
            Return "Port is required."
        End If

        Dim p As Integer

        ' Allow only decimal digits with no leading/trailing whitespace or sign.
        If Not Integer.TryParse(portText, Globalization.NumberStyles.None, System.Globalization.CultureInfo.InvariantCulture, p) _
           OrElse p < 1 OrElse p > 65535 Then

            Return "Port must be a whole number between 1 and 65535."
        End If

        ' Nothing means the text is valid, so callers test the result for Nothing.
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns True only when the stored text is exactly "Y". The comparison is case-sensitive, so
    ''' "y" reads as False, unlike ShowLicenseInfo. A missing column gives False; a load error is
    ''' reported and also gives False.
    ''' </summary>
    Public Function IsBindSerialKey() As Boolean
        Dim Result As Boolean = False
        Try
            FEmbeddedDataset = LoadDataset()
            If FEmbeddedDataset.Tables(FTableAcServerApplication).Columns.IndexOf("IsBindSerialKey") >= 0 Then
                Result = FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("IsBindSerialKey").ToString.Equals("Y")
            Else
                Result = False
            End If
        Catch ex As Exception
            ServerMessageBox.Show(ex.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Returns the stored key, or an empty string when the column is missing or the load fails. A
    ''' stored empty value and a missing column look the same to the caller.
    ''' </summary>
    Public Function BindSerialKey() As String
        Dim Result As String = String.Empty
        Try
            FEmbeddedDataset = LoadDataset()
            If FEmbeddedDataset.Tables(FTableAcServerApplication).Columns.IndexOf("BindSerialKey") >= 0 Then
                Result = FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("BindSerialKey").ToString
            Else
                Result = String.Empty
            End If
        Catch ex As Exception
            ServerMessageBox.Show(ex.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Same rule as IsBindSerialKey: only an exact "Y" enables SSL, and a missing column, other
    ''' text or a load error all give False.
    ''' </summary>
    Public Function IsEnableSSLConnection() As Boolean
        Dim Result As Boolean = False
        Try
            FEmbeddedDataset = LoadDataset()
            If FEmbeddedDataset.Tables(FTableAcServerApplication).Columns.IndexOf("IsEnableSSLConnection") >= 0 Then
                Result = FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("IsEnableSSLConnection").ToString.Equals("Y")
            Else
                Result = False
            End If
        Catch ex As Exception
            ServerMessageBox.Show(ex.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Returns an empty string when the column is missing or the load fails.
    ''' </summary>
    Public Function SSLCertificateFileName() As String
        Dim Result As String = String.Empty
        Try
            FEmbeddedDataset = LoadDataset()
            If FEmbeddedDataset.Tables(FTableAcServerApplication).Columns.IndexOf("SSLCertificateFileName") >= 0 Then
                Result = FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("SSLCertificateFileName").ToString
            Else
                Result = String.Empty
            End If
        Catch ex As Exception
            ServerMessageBox.Show(ex.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Returns the stored text as-is, or an empty string when the column is missing or the load
    ''' fails.
    ''' </summary>
    Public Function SSLCertificatePassword() As String
        Dim Result As String = String.Empty
        Try
            FEmbeddedDataset = LoadDataset()
            If FEmbeddedDataset.Tables(FTableAcServerApplication).Columns.IndexOf("SSLCertificatePassword") >= 0 Then
                Result = FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("SSLCertificatePassword").ToString
            Else
                Result = String.Empty
            End If
        Catch ex As Exception
            ServerMessageBox.Show(ex.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Writes strPort without validation; PortProblem is a separate shared check the caller must
    ''' run first. The ServerPort column is not created here, so if it is missing, Item throws, the
    ''' error is reported and the result is False.
    ''' </summary>
    Public Function UpdatePort(ByVal strPort As String) As Boolean
        Dim Result As Boolean

        Try
            FEmbeddedDataset = LoadDataset()
            FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("ServerPort") = strPort
            FEmbeddedDataset.AcceptChanges()
            ' Rewrites the whole DataSet, so the DBConnection table and every other column loaded
            ' with it are saved again too.
            FEmbeddedDataset.WriteXml(Instance.DatasetFile)
            Result = True

        Catch ex As Exception
            ServerMessageBox.Show(ex.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Result = False
        End Try

        Return Result
    End Function

    ''' <summary>
    ''' Defaults to 10000 when the column is missing. The stored string is converted, so "300" gives
    ''' 300. Text that cannot convert throws before Result is assigned; the error is reported and
    ''' the method still returns 10000.
    ''' </summary>
    Public Function SessionTimeoutSeconds() As Integer
        Dim Result As Integer = 10000
        Try
            FEmbeddedDataset = LoadDataset()
            If FEmbeddedDataset.Tables(FTableAcServerApplication).Columns.IndexOf("SessionTimeoutSeconds") >= 0 Then
                Result = Convert.ToInt32(FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("SessionTimeoutSeconds"))
            End If
        Catch ex As Exception
            ServerMessageBox.Show(ex.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Creates an Int32 column on first use and writes the value with no range check. After the
    ''' save and a later reload, the value comes back as text, which SessionTimeoutSeconds converts.
    ''' </summary>
    Public Function UpdateSessionTimeoutSeconds(ByVal paramSeconds As Integer) As Boolean
        Dim Result As Boolean

        Try
            FEmbeddedDataset = LoadDataset()
            If FEmbeddedDataset.Tables(FTableAcServerApplication).Columns.IndexOf("SessionTimeoutSeconds") >= 0 Then
                FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("SessionTimeoutSeconds") = paramSeconds
            Else
                FEmbeddedDataset.Tables(FTableAcServerApplication).Columns.Add("SessionTimeoutSeconds", GetType(Int32))
                FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("SessionTimeoutSeconds") = paramSeconds
            End If
            FEmbeddedDataset.AcceptChanges()
            FEmbeddedDataset.WriteXml(Instance.DatasetFile)
            Result = True
        Catch ex As Exception
            ServerMessageBox.Show(ex.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Result = False
        End Try

        Return Result
    End Function

    ''' <summary>
    ''' Writes the key first and then the flag as "Y" or "N", creating either column when it is
    ''' missing. Both changes are held in memory and saved by one WriteXml, so a failure before the
    ''' save leaves the file unchanged.
    ''' </summary>
    Public Function UpdateBindSerialKey(ByVal IsBindSerialKey As Boolean, ByVal BindSerialKey As String) As Boolean
        Dim Result As Boolean

        Try
            FEmbeddedDataset = LoadDataset()
            If FEmbeddedDataset.Tables(FTableAcServerApplication).Columns.IndexOf("BindSerialKey") >= 0 Then
                FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("BindSerialKey") = BindSerialKey
            Else
                FEmbeddedDataset.Tables(FTableAcServerApplication).Columns.Add("BindSerialKey", GetType(System.String))
                FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("BindSerialKey") = BindSerialKey
            End If

            If FEmbeddedDataset.Tables(FTableAcServerApplication).Columns.IndexOf("IsBindSerialKey") >= 0 Then
                If IsBindSerialKey = True Then
                    FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("IsBindSerialKey") = "Y"
                Else
                    FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("IsBindSerialKey") = "N"
                End If
            Else
                FEmbeddedDataset.Tables(FTableAcServerApplication).Columns.Add("IsBindSerialKey", GetType(System.String))
                If IsBindSerialKey = True Then
                    FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("IsBindSerialKey") = "Y"
                Else
                    FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("IsBindSerialKey") = "N"
                End If
            End If

            FEmbeddedDataset.AcceptChanges()
            FEmbeddedDataset.WriteXml(Instance.DatasetFile)
            Result = True
        Catch ex As Exception
            ServerMessageBox.Show(ex.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Result = False
        End Try

        Return Result
    End Function

    ''' <summary>
    ''' Follows the same pattern for three columns: certificate file name, password and the "Y"/"N"
    ''' enable flag. Each is created when missing. The file and password are stored exactly as
    ''' passed, and a single save at the end writes all three together.
    ''' </summary>
    Public Function UpdateSSLConnectionConfiguration(ByVal paramIsEnableSSLConnection As Boolean,
                                                     ByVal paramSSLCertificateFileName As String,
                                                     ByVal paramSSLCertificatePassword As String) As Boolean
        Dim Result As Boolean

        Try
            FEmbeddedDataset = LoadDataset()
            If FEmbeddedDataset.Tables(FTableAcServerApplication).Columns.IndexOf("SSLCertificateFileName") >= 0 Then
                FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("SSLCertificateFileName") = paramSSLCertificateFileName
            Else
                FEmbeddedDataset.Tables(FTableAcServerApplication).Columns.Add("SSLCertificateFileName", GetType(System.String))
                FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("SSLCertificateFileName") = paramSSLCertificateFileName
            End If

            If FEmbeddedDataset.Tables(FTableAcServerApplication).Columns.IndexOf("SSLCertificatePassword") >= 0 Then
                FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("SSLCertificatePassword") = paramSSLCertificatePassword
            Else
                FEmbeddedDataset.Tables(FTableAcServerApplication).Columns.Add("SSLCertificatePassword", GetType(System.String))
                FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("SSLCertificatePassword") = paramSSLCertificatePassword
            End If

            If FEmbeddedDataset.Tables(FTableAcServerApplication).Columns.IndexOf("IsEnableSSLConnection") >= 0 Then
                If paramIsEnableSSLConnection = True Then
                    FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("IsEnableSSLConnection") = "Y"
                Else
                    FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("IsEnableSSLConnection") = "N"
                End If
            Else
                FEmbeddedDataset.Tables(FTableAcServerApplication).Columns.Add("IsEnableSSLConnection", GetType(System.String))
                If paramIsEnableSSLConnection = True Then
                    FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("IsEnableSSLConnection") = "Y"
                Else
                    FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("IsEnableSSLConnection") = "N"
                End If
            End If

            FEmbeddedDataset.AcceptChanges()
            FEmbeddedDataset.WriteXml(Instance.DatasetFile)
            Result = True
        Catch ex As Exception
            ServerMessageBox.Show(ex.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Result = False
        End Try

        Return Result
    End Function

    ''' <summary>
    ''' Stores the date as text in yyyy-MM-dd form, which LicenseExpiryDate parses back with CDate.
    ''' The column is not created here, so a file without it makes Item throw and the error is
    ''' reported. Being a Sub, it gives the caller no success result.
    ''' </summary>
    Public Sub UpdateLicenseExpiryDate(ByVal dtLicenseExpiryDate As Date)
        Try
            FEmbeddedDataset = LoadDataset()
            FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("LicenseExpiryDate") = dtLicenseExpiryDate.ToString("yyyy-MM-dd").ToString
            FEmbeddedDataset.AcceptChanges()
            FEmbeddedDataset.WriteXml(Instance.DatasetFile)
        Catch ex As Exception
            ServerMessageBox.Show(ex.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Starts from a far-future default, which is returned when the column is missing, the value
    ''' cannot be parsed or the file cannot be loaded; each of these cases is reported in a message
    ''' box.
    ''' </summary>
    Public Function LicenseExpiryDate() As Date
        Dim Result As Date = New Date(3000, 1, 1)
        Try
            FEmbeddedDataset = LoadDataset()
            Result = CDate(FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("LicenseExpiryDate"))
        Catch ex As Exception
            ServerMessageBox.Show(ex.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Defaults to True. Only a stored "N", in either case, turns it off. A missing column, an
    ''' empty value or any other text keeps it on, and a load error is reported and also returns
    ''' True.
    ''' </summary>
    Public Function ShowLicenseInfo() As Boolean
        Dim Result As Boolean = True
        Try
            FEmbeddedDataset = LoadDataset()
            If FEmbeddedDataset.Tables(FTableAcServerApplication).Columns.IndexOf("ShowLicenseInfo") >= 0 Then
                If FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("ShowLicenseInfo").ToString.ToUpper.Equals("N") = True Then
                    Result = False
                End If
            End If
        Catch ex As Exception
            ServerMessageBox.Show(ex.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Columns.Contains does the same job as the IndexOf checks elsewhere. Columns.Add with a name
    ''' only creates a string column. As a Sub, errors are reported but never returned.
    ''' </summary>
    Public Sub UpdateSmartUpdaterPath(ByVal strSmartUpdaterPath As String)
        Try
            FEmbeddedDataset = LoadDataset()
            If Not FEmbeddedDataset.Tables(FTableAcServerApplication).Columns.Contains("SmartUpdaterPath") Then
                FEmbeddedDataset.Tables(FTableAcServerApplication).Columns.Add("SmartUpdaterPath")
            End If
            FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("SmartUpdaterPath") = strSmartUpdaterPath
            FEmbeddedDataset.AcceptChanges()
            FEmbeddedDataset.WriteXml(Instance.DatasetFile)
        Catch ex As Exception
            ServerMessageBox.Show(ex.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Returns an empty string both when the column is missing and on any load error, with no
    ''' message. Callers therefore cannot tell a missing setting from a failure.
    ''' </summary>
    Public Function retrieveSmartUpdaterPath() As String
        Dim strSmartUpdaterPath As String = String.Empty

        Try
            FEmbeddedDataset = LoadDataset()
            strSmartUpdaterPath = FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("SmartUpdaterPath").ToString()
        Catch ex As Exception
            Return String.Empty
        End Try

        Return strSmartUpdaterPath
    End Function

    ''' <summary>
    ''' Loads the DBConnection details into the properties. When the settings file is missing, the
    ''' ".default" copy is put in place first; the FileIO options show dialogs only for errors and
    ''' do nothing on cancel. A load or copy failure is reported, and any properties assigned before
    ''' the failure keep their new values.
    ''' </summary>
    Public Sub RefreshPropertyDatabaseConnectionDetail()
        Dim dsLocalDatabase As DataSet = New DataSet
        Dim drNewLocalDatabaseRow As DataRow
        Try
            If Not IO.File.Exists(FDatasetFile) Then
                My.Computer.FileSystem.CopyFile(FDatasetFile + ".default", FDatasetFile, FileIO.UIOption.OnlyErrorDialogs, FileIO.UICancelOption.DoNothing)
            End If

            dsLocalDatabase.ReadXml(Instance.DatasetFile)

            ' When the table is missing, one default row is built in memory only. It is not
            ' written back, so every refresh rebuilds it until
            ' WritePropertyDatabaseConnectionDetail saves a real row.
            If dsLocalDatabase.Tables.IndexOf(FTableDBConnection) < 0 Then
                dsLocalDatabase.Tables.Add(FTableDBConnection)
                With dsLocalDatabase.Tables(FTableDBConnection)
                    .Columns.Add("DatabaseConnectionName", GetType(System.String))
                    .Columns.Add("DatabaseInstance", GetType(System.String))
                    .Columns.Add("DatabaseName", GetType(System.String))
                    .Columns.Add("DatabaseUserName", GetType(System.String))
                    .Columns.Add("DatabasePassword", GetType(System.String))
                    .Columns.Add("DatabaseIsIntegratedSecurity", GetType(System.String))
                    .Columns.Add("DatabaseConnectionString", GetType(System.String))

                    drNewLocalDatabaseRow = .NewRow
                    drNewLocalDatabaseRow.Item("DatabaseConnectionName") = "Default Master DB"
                    drNewLocalDatabaseRow.Item("DatabaseInstance") = ".\smart"
                    drNewLocalDatabaseRow.Item("DatabaseName") = "master"
                    drNewLocalDatabaseRow.Item("DatabaseUserName") = "sa"
                    drNewLocalDatabaseRow.Item("DatabasePassword") = "<DATABASE_PASSWORD>"
                    drNewLocalDatabaseRow.Item("DatabaseIsIntegratedSecurity") = "Y"
                    drNewLocalDatabaseRow.Item("DatabaseConnectionString") = "Data Source=.\smart;Initial Catalog=master;Integrated Security=True"
                    .Rows.Add(drNewLocalDatabaseRow)
                End With
            End If

            ' Only row 0 is read; any later rows are ignored. ToString turns a DBNull cell into an
            ' empty string.
            With dsLocalDatabase.Tables(FTableDBConnection)
                DatabaseConnectionName = .Rows(0).Item("DatabaseConnectionName").ToString
                DatabaseInstance = .Rows(0).Item("DatabaseInstance").ToString
                DatabaseName = .Rows(0).Item("DatabaseName").ToString
                DatabaseUserName = .Rows(0).Item("DatabaseUserName").ToString
                DatabasePassword = .Rows(0).Item("DatabasePassword").ToString
                DatabaseIsIntegratedSecurity = .Rows(0).Item("DatabaseIsIntegratedSecurity").ToString
                DatabaseConnectionString = .Rows(0).Item("DatabaseConnectionString").ToString
            End With
            Return
        Catch ex As Exception
            ServerMessageBox.Show(ex.ToString, "RefreshProperty Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return
        Finally
            ' Disposes the local DataSet on both the success and error paths; the early Return
            ' statements still run this block.
            dsLocalDatabase.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the refresh method, this does not copy the ".default" file, so a missing settings
    ''' file throws and is reported. The in-memory properties are not updated; call
    ''' RefreshPropertyDatabaseConnectionDetail afterwards to see the saved values.
    ''' </summary>
    Public Sub WritePropertyDatabaseConnectionDetail(ByVal strDatabaseConnectionName As String, ByVal strDatabaseInstanceName As String, ByVal strDatabaseName As String, ByVal strUserName As String, ByVal strPassword As String, ByVal strIsIntegratedSecurity As String, ByVal strConnectionString As String)
        Dim dsLocalDatabase As DataSet = New DataSet
        Try
            dsLocalDatabase.ReadXml(Instance.DatasetFile)
            ' When the table is missing, the same default row is seeded only so that row 0 exists;
            ' all seven of its values are overwritten just below.
            If dsLocalDatabase.Tables.IndexOf(FTableDBConnection) < 0 Then
                dsLocalDatabase.Tables.Add(FTableDBConnection)
                With dsLocalDatabase.Tables(FTableDBConnection)
                    .Columns.Add("DatabaseConnectionName", GetType(System.String))
                    .Columns.Add("DatabaseInstance", GetType(System.String))
                    .Columns.Add("DatabaseName", GetType(System.String))
                    .Columns.Add("DatabaseUserName", GetType(System.String))
                    .Columns.Add("DatabasePassword", GetType(System.String))
                    .Columns.Add("DatabaseIsIntegratedSecurity", GetType(System.String))
                    .Columns.Add("DatabaseConnectionString", GetType(System.String))
                    Dim dr As DataRow
                    dr = .NewRow
                    dr.Item("DatabaseConnectionName") = "Default Master DB"
                    dr.Item("DatabaseInstance") = ".\smart"
                    dr.Item("DatabaseName") = "master"
                    dr.Item("DatabaseUserName") = "sa"
                    dr.Item("DatabasePassword") = "<DATABASE_PASSWORD>"
                    dr.Item("DatabaseIsIntegratedSecurity") = "Y"
                    dr.Item("DatabaseConnectionString") = "Data Source=.\smart;Initial Catalog=master;Integrated Security=True"
                    .Rows.Add(dr)
                End With
            End If

            With dsLocalDatabase.Tables(FTableDBConnection)
                .Rows(0).Item("DatabaseConnectionName") = strDatabaseConnectionName
                .Rows(0).Item("DatabaseInstance") = strDatabaseInstanceName
                .Rows(0).Item("DatabaseName") = strDatabaseName
                .Rows(0).Item("DatabaseUserName") = strUserName
                .Rows(0).Item("DatabasePassword") = strPassword
                .Rows(0).Item("DatabaseIsIntegratedSecurity") = strIsIntegratedSecurity
                .Rows(0).Item("DatabaseConnectionString") = strConnectionString
            End With
            ' The save rewrites the whole file, including the AcServerApplication table loaded
            ' with this DataSet.
            dsLocalDatabase.AcceptChanges()
            dsLocalDatabase.WriteXml(Instance.DatasetFile)
            Return
        Catch ex As Exception
            ServerMessageBox.Show(ex.ToString, "WritePropertyDatabaseConnectionDetail Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return
        Finally
            dsLocalDatabase.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Only an exact "Y" enables restarts. A missing column or any error returns False without a
    ''' message.
    ''' </summary>
    Public Function IsEnableRestartApplication() As Boolean
        Dim Result As Boolean = False
        Try
            FEmbeddedDataset = LoadDataset()
            If FEmbeddedDataset.Tables(FTableAcServerApplication).Columns.IndexOf("IsEnableRestartApplication") >= 0 Then
                Result = FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("IsEnableRestartApplication").ToString.Equals("Y")
            Else
                Result = False
            End If
        Catch ex As Exception
            Result = False
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Falls back to "12:00 AM" when the column is missing or loading fails. Otherwise the stored
    ''' text is returned unchecked, even when it is empty.
    ''' </summary>
    Public Function RestartTime() As String
        Dim Result As String = String.Empty
        Try
            FEmbeddedDataset = LoadDataset()
            If FEmbeddedDataset.Tables(FTableAcServerApplication).Columns.IndexOf("RestartTime") >= 0 Then
                Result = FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("RestartTime").ToString
            Else
                Result = "12:00 AM"
            End If
        Catch ex As Exception
            Result = "12:00 AM"
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Decides whether a scheduled restart is due. It does not check IsEnableRestartApplication, so
    ''' callers must combine the two. Without a LastRestartDate column it returns True. If the last
    ''' restart was today, it returns False. Otherwise the result is True once Now passes today's
    ''' RestartTime; for example, a last restart yesterday with "02:30 AM" gives False at 02:00 and
    ''' True at 03:00. A missing RestartTime column gives False, and any parse error returns False
    ''' silently.
    ''' </summary>
    Public Function IsRequireRestartApplication() As Boolean
        Dim Result As Boolean = False
        Try
            Dim dateRestartTime As Date
            FEmbeddedDataset = LoadDataset()
            If FEmbeddedDataset.Tables(FTableAcServerApplication).Columns.IndexOf("LastRestartDate") >= 0 Then
                'Check current date last time restart or not
                If CDate(FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("LastRestartDate").ToString) = Now.Date Then
                    Result = False
                Else
                    If FEmbeddedDataset.Tables(FTableAcServerApplication).Columns.IndexOf("RestartTime") >= 0 Then
                        ' CStr of a date-only value prints only the date, and CStr of a time
                        ' parsed without a date prints only the time. Joining them with a space
                        ' gives a string that CDate reads as today at the restart time.
                        dateRestartTime = CDate(CStr(Now.Date) + " " + CStr(CDate(FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("RestartTime").ToString())))
                        If Now > dateRestartTime Then
                            Result = True
                        Else
                            Result = False
                        End If
                    Else
                        Result = False
                    End If
                End If
            Else
                Result = True
            End If
        Catch ex As Exception
            Result = False
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Stores today as yyyy-MM-dd, creating the column when missing, so IsRequireRestartApplication
    ''' returns False for the rest of the day. Errors return False without a message.
    ''' </summary>
    Public Function UpdateLastRestartDate() As Boolean
        Dim Result As Boolean = False
        Try
            FEmbeddedDataset = LoadDataset()
            If FEmbeddedDataset.Tables(FTableAcServerApplication).Columns.IndexOf("LastRestartDate") >= 0 Then
                FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("LastRestartDate") = Now.ToString("yyyy-MM-dd")
            Else
                FEmbeddedDataset.Tables(FTableAcServerApplication).Columns.Add("LastRestartDate", GetType(System.String))
                FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("LastRestartDate") = Now.ToString("yyyy-MM-dd")
            End If
            FEmbeddedDataset.AcceptChanges()
            FEmbeddedDataset.WriteXml(Instance.DatasetFile)
            Result = True
        Catch ex As Exception
            Result = False
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Stores the flag as "Y" or "N" and the time text as given, creating each column when missing.
    ''' The time is not parsed here, so text that CDate cannot read only shows up later, when
    ''' IsRequireRestartApplication silently returns False.
    ''' </summary>
    Public Function UpdateRestartSetting(ByVal pIsRestartApplication As Boolean, ByVal pRestartTime As String) As Boolean
        Dim Result As Boolean
        Try
            FEmbeddedDataset = LoadDataset()
            If FEmbeddedDataset.Tables(FTableAcServerApplication).Columns.IndexOf("IsEnableRestartApplication") >= 0 Then
                If pIsRestartApplication = True Then
                    FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("IsEnableRestartApplication") = "Y"
                Else
                    FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("IsEnableRestartApplication") = "N"
                End If
            Else
                FEmbeddedDataset.Tables(FTableAcServerApplication).Columns.Add("IsEnableRestartApplication", GetType(System.String))
                If pIsRestartApplication = True Then
                    FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("IsEnableRestartApplication") = "Y"
                Else
                    FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("IsEnableRestartApplication") = "N"
                End If
            End If

            If FEmbeddedDataset.Tables(FTableAcServerApplication).Columns.IndexOf("RestartTime") >= 0 Then
                FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("RestartTime") = pRestartTime
            Else
                FEmbeddedDataset.Tables(FTableAcServerApplication).Columns.Add("RestartTime", GetType(System.String))
                FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("RestartTime") = pRestartTime
            End If
            FEmbeddedDataset.AcceptChanges()
            FEmbeddedDataset.WriteXml(Instance.DatasetFile)
            Result = True
        Catch ex As Exception
            ServerMessageBox.Show(ex.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Result = False
        End Try

        Return Result
    End Function
End Class
