' Serves remote clients of the service: file downloads restricted to the application folder,
' database backups with cleanup on failure, a fixed table of module type numbers and codes, and
' the server's clock. Both download methods resolve the requested name through
' GetApplicationFilePath before any disk read. A name that resolves outside the application folder
' raises UnauthorizedAccessException and never reaches the loaders. BackupDatabase hands the work
' to DataAbstractService and uses an On Error handler to remove a leftover backup file and report
' the error text.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.CompilerServices
Imports RemObjects.DataAbstract
Imports RemObjects.DataAbstract.SQL
Imports RemObjects.DataAbstract.XMLSchema
Imports RemObjects.SDK.Types
Imports RemObjects.DataAbstract.Utils
Imports System.IO
Imports RemObjects.DataAbstract.Server
Imports SmartIMSServer
Imports RemObjects.SDK.Server
Imports RemObjects.SDK

Namespace SmartIMSLibrary
Partial Public Class SmartIMSService
	Implements ISmartIMSService

	''' <summary>
	''' under Upload/Download file Activity
	''' </summary>
	''' <remarks></remarks>
	Public Function DownloadFile(ByVal FileName As String) As Binary Implements ISmartIMSService.DownloadFile
		' The path is checked before LoadBinaryFileFromDisk runs, so a name escaping the
		' application folder throws and nothing is read.
		Dim lFilePath As String = GetApplicationFilePath(FileName)
		Dim lBinary As Binary = LoadBinaryFileFromDisk(lFilePath)
		Return lBinary
	End Function

	''' <summary>
	''' PartNo and PartSize are passed unchanged to LoadFilePartFromDisk, which decides which bytes
	''' form that part; the path check is the same as for whole-file downloads.
	''' </summary>
	Public Function DownloadFilePart(ByVal FileName As String, ByVal PartNo As Integer, ByVal PartSize As Integer) As Binary Implements ISmartIMSService.DownloadFilePart
		Dim lFilePath As String = GetApplicationFilePath(FileName)
		Return LoadFilePartFromDisk(lFilePath, PartNo, PartSize)
	End Function

	Private Function GetApplicationFilePath(ByVal FileName As String) As String
		' The base gets a trailing separator so the prefix test matches whole folder names. For
		' example, with base C:\App\, the name ..\App2\x resolves to C:\App2\x, which does not
		' start with C:\App\ and is rejected.
		Dim lBaseFolder As String = Path.GetFullPath(GetApplicationFolder() & "\")
		Dim lFilePath As String = Path.GetFullPath(GetApplicationFolder() & "\" & FileName)
		' GetFullPath has already collapsed any .. segments, so this prefix test sees the real
		' target. Case is ignored so a different casing of the same folder still matches.
		If Not lFilePath.StartsWith(lBaseFolder, StringComparison.OrdinalIgnoreCase) Then
			Throw New UnauthorizedAccessException("Access to the requested file is denied.")
		End If
		Return lFilePath
	End Function

	Public Function BackupDatabase(ByVal ConnectionName As String, ByRef DatabaseFileName As String, ByRef ErrorMessage As String) As Boolean Implements ISmartIMSService.BackupDatabase
		On Error GoTo error1

		' DatabaseFileName and ErrorMessage are ByRef, so values the service call sets reach the
		' caller; the handler below also reads DatabaseFileName.
		Dim iResult As Boolean = Me.DataAbstractService.BackupDatabase(DatabaseBackupDirectory, ConnectionName, DatabaseFileName, ErrorMessage, Function() False)
		BackupDatabase = iResult
		Exit Function
' The function result is only assigned on the success path, so any error here returns False.
error1:
		Dim lBackupFolder As String = Path.GetFullPath(DatabaseBackupDirectory & "\")
		Dim lFilePath As String = Path.GetFullPath(DatabaseBackupDirectory & "\" & DatabaseFileName)
		' The same containment test as GetApplicationFilePath keeps the delete inside the backup
		' folder; the file is removed only if it exists, so no leftover backup remains after a
		' failure.
		If lFilePath.StartsWith(lBackupFolder, StringComparison.OrdinalIgnoreCase) AndAlso File.Exists(lFilePath) = True Then File.Delete(lFilePath)
		iResult = False
		' The error text is copied into the ByRef ErrorMessage for the caller before the event is
		' logged.
		ErrorMessage = Err.Description
		eurekaLog.Write("Error at BackupDatabase.", ErrorMessageShort:="Smart IMS Service")
		Exit Function
	End Function

	Public Function CustomSQLExecuteCommand(ByVal aSQLText As String) As Integer Implements ISmartIMSService.CustomSQLExecuteCommand

	End Function

Public Function GetDynamodLicenseInfo() As TDynamodLicenseInfo Implements ISmartIMSService.GetDynamodLicenseInfo
    ' Each call builds a new instance filled with the same fixed pairs of numeric type and string
    ' code for each module.
    Dim lResult As New TDynamodLicenseInfo
	lResult.TYPE_DYNAMOD_MARKETPLACE =    297
	lResult.CODE_DYNAMOD_MARKETPLACE =     "DYNAMOD_MARKETPLACE_V2"
	lResult.TYPE_DYNAMOD_ONLINE_STORE =    298
	lResult.CODE_DYNAMOD_ONLINE_STORE =    "DYNAMOD_ONLINE_STORE_V2"
	lResult.TYPE_DYNAMOD_ADIDAS_INTEGRATION =    299
	lResult.CODE_DYNAMOD_ADIDAS_INTEGRATION =    "DYNAMOD_ADIDAS_INTEGRATION"
	lResult.TYPE_DYNAMOD_KARL_LAGERFELD_INTEGRATION =    328
	lResult.CODE_DYNAMOD_KARL_LAGERFELD_INTEGRATION =    "DYNAMOD_KARL_LAGERFELD_INTEGRATION"
	lResult.TYPE_DYNAMOD_I_BANK_INTEGRATION =    329
	lResult.CODE_DYNAMOD_I_BANK_INTEGRATION =    "DYNAMOD_I_BANK_INTEGRATION"
	lResult.TYPE_DYNAMOD_SQL_ACCOUNTING_INTEGRATION =    369
	lResult.CODE_DYNAMOD_SQL_ACCOUNTING_INTEGRATION =    "DYNAMOD_SQL_ACCOUNTING_INTEGRATION"
	lResult.TYPE_DYNAMOD_WMS_BCS_INTEGRATION =    388
	lResult.CODE_DYNAMOD_WMS_BCS_INTEGRATION =    "DYNAMOD_WMS_BCS_INTEGRATION"
	lResult.TYPE_DYNAMOD_WEB_API =    410
	lResult.CODE_DYNAMOD_WEB_API =    "DYNAMOD_WEB_API"
	lResult.TYPE_DYNAMOD_AUTOCOUNT_INTEGRATION =    424
	lResult.CODE_DYNAMOD_AUTOCOUNT_INTEGRATION =    "DYNAMOD_AUTOCOUNT_INTEGRATION"
	lResult.TYPE_DYNAMOD_BATCH_EMAIL =    448
	lResult.CODE_DYNAMOD_BATCH_EMAIL =    "DYNAMOD_BATCH_EMAIL"
	lResult.TYPE_DYNAMOD_BUSINESS_INTELLIGENCE_PLUS_STANDARD =    452
	lResult.CODE_DYNAMOD_BUSINESS_INTELLIGENCE_PLUS_STANDARD =    "DYNAMOD_BUSINESS_INTELLIGENCE_PLUS_STANDARD"
	lResult.TYPE_DYNAMOD_BUSINESS_INTELLIGENCE_PLUS_ENTERPRISE =    453
	lResult.CODE_DYNAMOD_BUSINESS_INTELLIGENCE_PLUS_ENTERPRISE =    "DYNAMOD_BUSINESS_INTELLIGENCE_PLUS_ENTERPRISE"
	lResult.TYPE_DYNAMOD_EXTENDED_FIELD =    489
	lResult.CODE_DYNAMOD_EXTENDED_FIELD =    "DYNAMOD_EXTENDED_FIELD"
	lResult.TYPE_DYNAMOD_ONLINE_STORE_SG_ERP =    517
	lResult.CODE_DYNAMOD_ONLINE_STORE_SG_ERP =    "DYNAMOD_ONLINE_STORE_V2 ?"
	lResult.TYPE_DYNAMOD_ONLINE_STORE_O2O_ECOMMERCE =    518
	lResult.CODE_DYNAMOD_ONLINE_STORE_O2O_ECOMMERCE =    "DYNAMOD_ONLINE_STORE_V2 ?"
	lResult.TYPE_DYNAMOD_WORKSHOP =    562
	lResult.CODE_DYNAMOD_WORKSHOP =    "DYNAMOD_WORKSHOP"
	lResult.TYPE_DYNAMOD_WARRANTY =    563
	lResult.CODE_DYNAMOD_WARRANTY =    "DYNAMOD_WARRANTY"
	lResult.TYPE_DYNAMOD_PRICE_CHECKER =    569
	lResult.CODE_DYNAMOD_PRICE_CHECKER =    "DYNAMOD_PRICE_CHECKER"

	Return lResult
End Function

Public Function GetServerDate() As Date Implements ISmartIMSService.GetServerDate
	Dim lResult As DateTime
	' Date.Now is the server machine's local time, so clients receive the server's clock rather
	' than their own.
	lResult = Date.Now
        Return lResult
	End Function


Public Function CompressDataToRecord(ByVal aSQLText As String, ByVal aFileName As String,ByVal aFileSource As String, ByVal aConnectionString As String) As Boolean Implements ISmartIMSService.CompressDataToRecord
End Function


End Class
End Namespace
