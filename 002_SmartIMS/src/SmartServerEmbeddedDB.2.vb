' Stores the server's settings in an XML file beside the executable and exposes them through one
' shared instance obtained from Instance. Each AcServerApplication accessor clears the shared
' DataSet, reloads the whole file with ReadXml and works only on the first row of that table.
' Setters then call AcceptChanges and rewrite the entire file with WriteXml. Optional settings are
' probed by column name, so a file lacking a column still reads with a default, and setters add
' the column before writing. The DBConnection table is handled with a local DataSet and copied
' into the public Database properties.
Imports System.Data

Public Class SmartServerEmbeddedDB
	''' <summary>
	''' Holds the single instance created on first call to Instance; the Protected constructor keeps
	''' outside code from making others.
	''' </summary>
	Private Shared FInstance As SmartServerEmbeddedDB
	''' <summary>
	''' Built from the application directory, so a program running from directory D uses
	''' D\SmartIMSServer.dat.
	''' </summary>
	Private FDatasetFile As String = String.Format("{0}\{1}{2}", My.Application.Info.DirectoryPath, "SmartIMSServer", ".dat")
	''' <summary>
	''' Shared by every AcServerApplication accessor; its contents are only meaningful right after a
	''' call reloads them, so nothing should rely on its state between calls.
	''' </summary>
	Private FEmbeddedDataset As New DataSet

	''' <summary>
	''' Every accessor reads the path through Instance.DatasetFile, so setting this redirects all
	''' later reads and writes to another file.
	''' </summary>
	Public Property DatasetFile As String
		Get
			Return FDatasetFile
		End Get
		Set(value As String)
			FDatasetFile = value
		End Set
	End Property

	'Database Connection
	Public Property DatabaseConnectionName As String
	''' <summary>
	''' These values and DatabaseConnectionName above are filled only by
	''' RefreshPropertyDatabaseConnectionDetail; writing the connection detail does not update them.
	''' </summary>
	Public Property DatabaseInstance As String
	Public Property DatabaseName As String
	Public Property DatabaseUserName As String
	Public Property DatabasePassword As String
	Public Property DatabaseIsIntegratedSecurity As String
	Public Property DatabaseConnectionString As String

	'Table Name
	Private Const FTableAcServerApplication As String = "AcServerApplication"
	''' <summary>
	''' AcServerApplication is expected to hold one settings row, always read at index 0;
	''' DBConnection holds the database connection detail in its first row.
	''' </summary>
	Private Const FTableDBConnection As String = "DBConnection"

	Protected Sub New()
	End Sub

	''' <summary>
	''' Lazily creates the instance on first use and returns the same object afterwards.
	''' </summary>
	Public Shared Function Instance() As SmartServerEmbeddedDB
		If FInstance Is Nothing Then
			FInstance = New SmartServerEmbeddedDB
		End If
		Return FInstance
	End Function

	Public Function ServerPort() As String
		Dim strPort As String = String.Empty

		Try
			' Clear empties the rows but keeps tables and columns from earlier reads, so after
			' ReadXml the row at index 0 is the one just loaded rather than a stale one.
			FEmbeddedDataset.Clear()
			FEmbeddedDataset.ReadXml(Instance.DatasetFile)
			' No column check here: a missing table, row or ServerPort column throws, the error is
			' shown and an empty string is returned.
			strPort = FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("ServerPort").ToString
		Catch ex As Exception
			MessageBox.Show(ex.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try

		Return strPort
	End Function

	Public Function IsBindSerialKey() As Boolean
		Dim boolResult As Boolean = False

		Try
			FEmbeddedDataset.Clear()
			FEmbeddedDataset.ReadXml(Instance.DatasetFile)
			' Only the exact text "Y" counts as true; "y", "N", an empty cell or a missing column
			' all give False.
			If FEmbeddedDataset.Tables(FTableAcServerApplication).Columns.IndexOf("IsBindSerialKey") >= 0 Then
				boolResult = FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("IsBindSerialKey").ToString.Equals("Y")
			Else
				boolResult = False
			End If
		Catch ex As Exception
			MessageBox.Show(ex.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try

		Return boolResult
	End Function

	Public Function BindSerialKey() As String
		Dim strResult As String = String.Empty

		Try
			FEmbeddedDataset.Clear()
			FEmbeddedDataset.ReadXml(Instance.DatasetFile)
			If FEmbeddedDataset.Tables(FTableAcServerApplication).Columns.IndexOf("BindSerialKey") >= 0 Then
				' An empty cell holds DBNull, whose ToString is an empty string, so empty and
				' missing both come back as String.Empty.
				strResult = FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("BindSerialKey").ToString
			Else
				strResult = String.Empty
			End If

		Catch ex As Exception
			MessageBox.Show(ex.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try

		Return strResult
	End Function


	Public Function IsEnableSSLConnection() As Boolean
		Dim boolResult As Boolean = False

		Try
			FEmbeddedDataset.Clear()
			FEmbeddedDataset.ReadXml(Instance.DatasetFile)
			If FEmbeddedDataset.Tables(FTableAcServerApplication).Columns.IndexOf("IsEnableSSLConnection") >= 0 Then
				' Case-sensitive like IsBindSerialKey: only "Y" enables the setting.
				boolResult = FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("IsEnableSSLConnection").ToString.Equals("Y")
			Else
				boolResult = False
			End If
		Catch ex As Exception
			MessageBox.Show(ex.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try

		Return boolResult
	End Function

	Public Function SSLCertificateFileName() As String
		Dim strResult As String = String.Empty

		Try
			FEmbeddedDataset.Clear()
			FEmbeddedDataset.ReadXml(Instance.DatasetFile)
			If FEmbeddedDataset.Tables(FTableAcServerApplication).Columns.IndexOf("SSLCertificateFileName") >= 0 Then
				strResult = FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("SSLCertificateFileName").ToString
			Else
				strResult = String.Empty
			End If

		Catch ex As Exception
			MessageBox.Show(ex.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try

		Return strResult
	End Function

	Public Function SSLCertificatePassword() As String
		Dim strResult As String = String.Empty

		Try
			FEmbeddedDataset.Clear()
			FEmbeddedDataset.ReadXml(Instance.DatasetFile)
			If FEmbeddedDataset.Tables(FTableAcServerApplication).Columns.IndexOf("SSLCertificatePassword") >= 0 Then
				' Returns the stored text as is; an empty cell yields String.Empty.
				strResult = FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("SSLCertificatePassword").ToString
			Else
				strResult = String.Empty
			End If

		Catch ex As Exception
			MessageBox.Show(ex.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try

		Return strResult
	End Function

	''' <summary>
	''' Unlike the other setters this assumes the ServerPort column exists; if it does not, the
	''' assignment throws and the file is left untouched.
	''' </summary>
	Public Sub UpdatePort(strPort As String)
		Try
			FEmbeddedDataset.Clear()
			FEmbeddedDataset.ReadXml(Instance.DatasetFile)
			FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("ServerPort") = strPort
			' AcceptChanges commits the edit, then WriteXml replaces the whole file from memory;
			' other columns survive only because they were just read in.
			FEmbeddedDataset.AcceptChanges()
			FEmbeddedDataset.WriteXml(Instance.DatasetFile)
		Catch ex As Exception
			MessageBox.Show(ex.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Sub

	Public Function SessionTimeoutSeconds() As Integer
		' 10000 is returned when the column is missing or the read fails; XML values load as text,
		' so a stored "300" converts to 300, while an empty cell makes Convert throw and the
		' default is kept.
		Dim intResult As Integer = 10000

		Try
			FEmbeddedDataset.Clear()
			FEmbeddedDataset.ReadXml(Instance.DatasetFile)
			If FEmbeddedDataset.Tables(FTableAcServerApplication).Columns.IndexOf("SessionTimeoutSeconds") >= 0 Then
				intResult = Convert.ToInt32(FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("SessionTimeoutSeconds"))
			End If
		Catch ex As Exception
			MessageBox.Show(ex.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try

		Return intResult
	End Function

	Public Sub UpdateSessionTimeoutSeconds(paramSeconds As Integer)
		Try
			FEmbeddedDataset.Clear()
			FEmbeddedDataset.ReadXml(Instance.DatasetFile)

			If FEmbeddedDataset.Tables(FTableAcServerApplication).Columns.IndexOf("SessionTimeoutSeconds") >= 0 Then
				FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("SessionTimeoutSeconds") = paramSeconds
			Else
				' The new column starts as DBNull in the existing row and is filled straight away,
				' so the value is on disk once the file is written.
				FEmbeddedDataset.Tables(FTableAcServerApplication).Columns.Add("SessionTimeoutSeconds", GetType(Integer))
				FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("SessionTimeoutSeconds") = paramSeconds
			End If
			FEmbeddedDataset.AcceptChanges()
			FEmbeddedDataset.WriteXml(Instance.DatasetFile)
		Catch ex As Exception
			MessageBox.Show(ex.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Sub

	''' <summary>
	''' Writes both values in one load and save; the flag is stored as "Y" or "N", the form
	''' IsBindSerialKey reads back.
	''' </summary>
	Public Sub UpdateBindSerialKey(IsBindSerialKey As Boolean, BindSerialKey As String)
		Try
			FEmbeddedDataset.Clear()
			FEmbeddedDataset.ReadXml(Instance.DatasetFile)

			If FEmbeddedDataset.Tables(FTableAcServerApplication).Columns.IndexOf("BindSerialKey") >= 0 Then
				FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("BindSerialKey") = BindSerialKey
			Else
				FEmbeddedDataset.Tables(FTableAcServerApplication).Columns.Add("BindSerialKey", GetType(String))
				FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("BindSerialKey") = BindSerialKey
			End If

			If FEmbeddedDataset.Tables(FTableAcServerApplication).Columns.IndexOf("IsBindSerialKey") >= 0 Then
				If IsBindSerialKey = True Then
					FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("IsBindSerialKey") = "Y"
				Else
					FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("IsBindSerialKey") = "N"
				End If
			Else
				FEmbeddedDataset.Tables(FTableAcServerApplication).Columns.Add("IsBindSerialKey", GetType(String))
				If IsBindSerialKey = True Then
					FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("IsBindSerialKey") = "Y"
				Else
					FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("IsBindSerialKey") = "N"
				End If
			End If
			FEmbeddedDataset.AcceptChanges()
			FEmbeddedDataset.WriteXml(Instance.DatasetFile)


		Catch ex As Exception
			MessageBox.Show(ex.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Sub

	''' <summary>
	''' Sets file name, password and the "Y"/"N" enable flag in one pass, adding any missing column
	''' first, so all three change together in a single write.
	''' </summary>
	Public Sub UpdateSSLConnectionConfiguration(paramIsEnableSSLConnection As Boolean, paramSSLCertificateFileName As String, paramSSLCertificatePassword As String)
		Try
			FEmbeddedDataset.Clear()
			FEmbeddedDataset.ReadXml(Instance.DatasetFile)

			If FEmbeddedDataset.Tables(FTableAcServerApplication).Columns.IndexOf("SSLCertificateFileName") >= 0 Then
				FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("SSLCertificateFileName") = paramSSLCertificateFileName
			Else
				FEmbeddedDataset.Tables(FTableAcServerApplication).Columns.Add("SSLCertificateFileName", GetType(String))
				FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("SSLCertificateFileName") = paramSSLCertificateFileName
			End If

			If FEmbeddedDataset.Tables(FTableAcServerApplication).Columns.IndexOf("SSLCertificatePassword") >= 0 Then
				FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("SSLCertificatePassword") = paramSSLCertificatePassword
			Else
				FEmbeddedDataset.Tables(FTableAcServerApplication).Columns.Add("SSLCertificatePassword", GetType(String))
				FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("SSLCertificatePassword") = paramSSLCertificatePassword
			End If

			If FEmbeddedDataset.Tables(FTableAcServerApplication).Columns.IndexOf("IsEnableSSLConnection") >= 0 Then
				If paramIsEnableSSLConnection = True Then
					FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("IsEnableSSLConnection") = "Y"
				Else
					FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("IsEnableSSLConnection") = "N"
				End If
			Else
				FEmbeddedDataset.Tables(FTableAcServerApplication).Columns.Add("IsEnableSSLConnection", GetType(String))
				If paramIsEnableSSLConnection = True Then
					FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("IsEnableSSLConnection") = "Y"
				Else
					FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("IsEnableSSLConnection") = "N"
				End If
			End If
			FEmbeddedDataset.AcceptChanges()
			FEmbeddedDataset.WriteXml(Instance.DatasetFile)


		Catch ex As Exception
			MessageBox.Show(ex.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Sub

	Public Sub UpdateLicenseExpiryDate(dtLicenseExpiryDate As Date)
		Try
			FEmbeddedDataset.Clear()
			FEmbeddedDataset.ReadXml(Instance.DatasetFile)
			' Stored as yyyy-MM-dd text; the column is not checked first, so a file without
			' LicenseExpiryDate throws and nothing is saved.
			FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("LicenseExpiryDate") = dtLicenseExpiryDate.ToString("yyyy-MM-dd").ToString
			FEmbeddedDataset.AcceptChanges()
			FEmbeddedDataset.WriteXml(Instance.DatasetFile)
		Catch ex As Exception
			MessageBox.Show(ex.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Sub

	Public Function LicenseExpiryDate() As Date
		' The far-future default is returned when the column is missing, empty or unparseable;
		' CDate parses the stored text, which the yyyy-MM-dd form written by
		' UpdateLicenseExpiryDate satisfies.
		Dim dtResult As Date = New Date(3000, 1, 1)

		Try
			FEmbeddedDataset.Clear()
			FEmbeddedDataset.ReadXml(Instance.DatasetFile)
			dtResult = CDate(FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("LicenseExpiryDate"))
		Catch ex As Exception
			MessageBox.Show(ex.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try

		Return dtResult
	End Function

	Public Function ShowLicenseInfo() As Boolean
		Dim boolResult As Boolean = True

		Try
			FEmbeddedDataset.Clear()
			FEmbeddedDataset.ReadXml(Instance.DatasetFile)
			' AndAlso keeps the row from being read when the column is missing; only "N" in any
			' case hides the information, and any other value, including empty, shows it.
			If (FEmbeddedDataset.Tables(FTableAcServerApplication).Columns.IndexOf("ShowLicenseInfo") >= 0) AndAlso (FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("ShowLicenseInfo").ToString.ToUpper.Equals("N")) Then
				boolResult = False
			End If
		Catch ex As Exception
			MessageBox.Show(ex.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try

		Return boolResult
	End Function

	Public Sub UpdateSmartUpdaterPath(strSmartUpdaterPath As String)
		Try
			FEmbeddedDataset.Clear()
			FEmbeddedDataset.ReadXml(Instance.DatasetFile)

			' Columns.Add with only a name creates a String column, so the path is kept as text.
			If (Not FEmbeddedDataset.Tables(FTableAcServerApplication).Columns.Contains("SmartUpdaterPath")) Then
				FEmbeddedDataset.Tables(FTableAcServerApplication).Columns.Add("SmartUpdaterPath")
			End If

			FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("SmartUpdaterPath") = strSmartUpdaterPath
			FEmbeddedDataset.AcceptChanges()
			FEmbeddedDataset.WriteXml(Instance.DatasetFile)
		Catch ex As Exception
			MessageBox.Show(ex.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Sub

	Public Function retrieveSmartUpdaterPath() As String
		Dim strResult As String = String.Empty

		Try
			FEmbeddedDataset.Clear()
			FEmbeddedDataset.ReadXml(Instance.DatasetFile)
			strResult = FEmbeddedDataset.Tables(FTableAcServerApplication).Rows(0).Item("SmartUpdaterPath").ToString
		Catch ex As Exception
			' Unlike the other getters this fails silently, so a missing column or file simply
			' yields an empty path.
			Return String.Empty
		End Try

		Return strResult
	End Function

	''' <summary>
	''' Uses its own DataSet, disposed in Finally, so the shared DataSet used by the settings
	''' accessors is not disturbed.
	''' </summary>
	Public Sub RefreshPropertyDatabaseConnectionDetail()
		Dim dsDBConnection As DataSet = New DataSet
		Try
			'Check whether file is exists
			If System.IO.File.Exists(FDatasetFile) = False Then
				' When the settings file is absent, a template named like the file with ".default"
				' appended is copied into place; only errors raise a dialog and a cancel is
				' ignored.
				My.Computer.FileSystem.CopyFile(FDatasetFile + ".default", FDatasetFile, Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, Microsoft.VisualBasic.FileIO.UICancelOption.DoNothing)
			End If

			'Read file
			dsDBConnection.ReadXml(Instance.DatasetFile)

			'Check whether table exists
			If dsDBConnection.Tables.IndexOf(FTableDBConnection) < 0 Then
				' The table and its default row exist only in memory here and are not saved, so
				' the file still lacks DBConnection until WritePropertyDatabaseConnectionDetail
				' writes it.
				dsDBConnection.Tables.Add(FTableDBConnection)
				With dsDBConnection.Tables(FTableDBConnection)
					.Columns.Add("DatabaseConnectionName", GetType(String))
					.Columns.Add("DatabaseInstance", GetType(String))
					.Columns.Add("DatabaseName", GetType(String))
					.Columns.Add("DatabaseUserName", GetType(String))
					.Columns.Add("DatabasePassword", GetType(String))
					.Columns.Add("DatabaseIsIntegratedSecurity", GetType(String))
					.Columns.Add("DatabaseConnectionString", GetType(String))

					'Initial default master db connection detail
					Dim drDatabaseDetail As DataRow = .NewRow
					drDatabaseDetail.Item("DatabaseConnectionName") = "Default Master DB"
					drDatabaseDetail.Item("DatabaseInstance") = ".\smart"
					drDatabaseDetail.Item("DatabaseName") = "master"
					drDatabaseDetail.Item("DatabaseUserName") = "sa"
					drDatabaseDetail.Item("DatabasePassword") = "<DB_PASSWORD>"
					drDatabaseDetail.Item("DatabaseIsIntegratedSecurity") = "Y"
					drDatabaseDetail.Item("DatabaseConnectionString") = "Data Source=.\smart;Initial Catalog=master;Integrated Security=True"
					.Rows.Add(drDatabaseDetail)
				End With
			End If

			' If the table is present but has no rows, Rows(0) throws, the error is shown and the
			' properties keep their earlier values.
			With dsDBConnection.Tables(FTableDBConnection)
				DatabaseConnectionName = .Rows(0).Item("DatabaseConnectionName").ToString
				DatabaseInstance = .Rows(0).Item("DatabaseInstance").ToString
				DatabaseName = .Rows(0).Item("DatabaseName").ToString
				DatabaseUserName = .Rows(0).Item("DatabaseUserName").ToString
				DatabasePassword = .Rows(0).Item("DatabasePassword").ToString
				DatabaseIsIntegratedSecurity = .Rows(0).Item("DatabaseIsIntegratedSecurity").ToString
				DatabaseConnectionString = .Rows(0).Item("DatabaseConnectionString").ToString
			End With
			' Finally still runs after this Return, so the DataSet is disposed on both the success
			' and error paths.
			Return
		Catch ex As Exception
			MessageBox.Show(ex.ToString, "RefreshProperty Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
			Return
		Finally
			dsDBConnection.Dispose()
		End Try
	End Sub

	''' <summary>
	''' Overwrites all seven fields of the first DBConnection row and rewrites the file; the public
	''' Database properties stay unchanged until RefreshPropertyDatabaseConnectionDetail is called
	''' again.
	''' </summary>
	Public Sub WritePropertyDatabaseConnectionDetail(strDatabaseConnectionName As String, strDatabaseInstanceName As String, strDatabaseName As String, strUserName As String, strPassword As String, strIsIntegratedSecurity As String, strConnectionString As String)
		Dim dsPropertyDatabaseConnection As New DataSet
		Try
			' No template copy is attempted here, so a missing settings file throws and is
			' reported without writing anything.
			dsPropertyDatabaseConnection.ReadXml(Instance.DatasetFile)

			'Check whether table exists
			If dsPropertyDatabaseConnection.Tables.IndexOf(FTableDBConnection) < 0 Then
				' Creates the same default table and row as the refresh method so that Rows(0)
				' exists; its values are replaced immediately below.
				dsPropertyDatabaseConnection.Tables.Add(FTableDBConnection)
				With dsPropertyDatabaseConnection.Tables(FTableDBConnection)
					.Columns.Add("DatabaseConnectionName", GetType(String))
					.Columns.Add("DatabaseInstance", GetType(String))
					.Columns.Add("DatabaseName", GetType(String))
					.Columns.Add("DatabaseUserName", GetType(String))
					.Columns.Add("DatabasePassword", GetType(String))
					.Columns.Add("DatabaseIsIntegratedSecurity", GetType(String))
					.Columns.Add("DatabaseConnectionString", GetType(String))

					'Initial default master db connection detail
					Dim drDatabaseDetail As DataRow = .NewRow
					drDatabaseDetail.Item("DatabaseConnectionName") = "Default Master DB"
					drDatabaseDetail.Item("DatabaseInstance") = ".\smart"
					drDatabaseDetail.Item("DatabaseName") = "master"
					drDatabaseDetail.Item("DatabaseUserName") = "sa"
					drDatabaseDetail.Item("DatabasePassword") = "<DB_PASSWORD>"
					drDatabaseDetail.Item("DatabaseIsIntegratedSecurity") = "Y"
					drDatabaseDetail.Item("DatabaseConnectionString") = "Data Source=.\smart;Initial Catalog=master;Integrated Security=True"
					.Rows.Add(drDatabaseDetail)
				End With
			End If

			With dsPropertyDatabaseConnection.Tables(FTableDBConnection)
				.Rows(0).Item("DatabaseConnectionName") = strDatabaseConnectionName
				.Rows(0).Item("DatabaseInstance") = strDatabaseInstanceName
				.Rows(0).Item("DatabaseName") = strDatabaseName
				.Rows(0).Item("DatabaseUserName") = strUserName
				.Rows(0).Item("DatabasePassword") = strPassword
				.Rows(0).Item("DatabaseIsIntegratedSecurity") = strIsIntegratedSecurity
				.Rows(0).Item("DatabaseConnectionString") = strConnectionString
			End With

			dsPropertyDatabaseConnection.AcceptChanges()
			' WriteXml writes every table that was read, including AcServerApplication, so the
			' other settings are kept in the rewritten file.
			dsPropertyDatabaseConnection.WriteXml(Instance.DatasetFile)
			Return
		Catch ex As Exception
			MessageBox.Show(ex.ToString, "WritePropertyDatabaseConnectionDetail Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
			Return
		Finally
			dsPropertyDatabaseConnection.Dispose()
		End Try

	End Sub

End Class
