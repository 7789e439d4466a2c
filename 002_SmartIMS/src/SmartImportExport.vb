Option Compare Text

Imports DevExpress.XtraEditors
Imports DevExpress.Utilities
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Repository
Imports DevExpress.Utils.Drawing
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.XtraBars.Docking2010.Views.WindowsUI
Imports DevExpress.XtraBars.Docking
Imports DevExpress.XtraGrid
Imports DevExpress.Skins
Imports SLR2018
Imports System.Windows.Forms
Imports System.Windows.Input
Imports DevExpress.XtraGrid.Views.Layout

''' <summary>
''' Holds session-wide settings for import and export work in one lazily created shared instance,
''' and hands the actual work to other helpers. The properties are plain wrappers over private
''' fields, and OperDate starts as yesterday's date. ProcessImportFiles reads the configured import
''' path and, if the path is blank, shows an error message and stops; otherwise it passes the path
''' to LabSmartDBHelper. ExportLabResult passes one row straight to SmartMIDI.WriteN2import without
''' checking it.
''' </summary>
Public Class SmartImportExport
	''' <summary>
	''' Created on the first call to Instance and reused afterwards, so property values set by one
	''' caller are seen by every later caller.
	''' </summary>
	Private Shared FInstance As SmartImportExport

	''' <summary>
	''' Protected, so outside code obtains the object through Instance rather than creating its own
	''' copy.
	''' </summary>
	Protected Sub New()
		' New DevExpress license key
		DevExpress.Utils.About.UserLicense = "YOUR-DEVEXPRESS-LICENSE-KEY"

		' Date.Today has a midnight time part, so running on the 10th sets OperDate to the 9th at
		' 00:00.
		FOperDate = Date.Today.AddDays(-1.0)
	End Sub

	''' <summary>
	''' Creates the shared object on the first call only; every later call returns that same object.
	''' </summary>
	Public Shared Function Instance() As SmartImportExport
		If (FInstance Is Nothing) Then
			FInstance = New SmartImportExport()
		End If
		Return FInstance
	End Function

#Region "Properties"
	Private FOperDate As Date
	Property OperDate() As Date
		Get
			Return FOperDate
		End Get
		Set(ByVal value As Date)
			FOperDate = value
		End Set
	End Property

	Private FFilePath As String
	Property FilePath() As String
		Get
			Return FFilePath
		End Get
		Set(ByVal value As String)
			FFilePath = value
		End Set
	End Property

	Private FFileName As String
	Property FileName() As String
		Get
			Return FFileName
		End Get
		Set(ByVal value As String)
			FFileName = value
		End Set
	End Property

	Private FFileFormat As String
	Property FileFormat() As String
		Get
			Return FFileFormat
		End Get
		Set(ByVal value As String)
			FFileFormat = value
		End Set
	End Property

	Private FModuleName As String
	Property ModuleName() As String
		Get
			Return FModuleName
		End Get
		Set(ByVal value As String)
			FModuleName = value
		End Set
	End Property

	Private FPatientID As String
	Property PatientID() As String
		Get
			Return FPatientID
		End Get
		Set(ByVal value As String)
			FPatientID = value
		End Set
	End Property

	Private FPatientName As String
	Property PatientName() As String
		Get
			Return FPatientName
		End Get
		Set(ByVal value As String)
			FPatientName = value
		End Set
	End Property

#End Region


#Region "Export Methods"

	Public Sub ProcessImportFiles()
		Dim insStrPath As String = PropertiesSmart.Instance.FExportInsFilePath
		' Comparing the trimmed value means a path made only of spaces is treated as missing, just
		' like an empty one.
		If insStrPath.Trim = "" Then
			XtraMessageBox.Show(SmartUtilities.Instance.GetMessageText("ExportInsFilePath"), PropertiesSmart.Instance.ApplicationName,
MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
			Return
		End If

		' The untrimmed path is passed on, so any surrounding spaces reach the helper unchanged.
		LabSmartDBHelper.Instance.ProcessImportFiles(insStrPath)
	End Sub


	Public Sub ExportLabResult(labResult As SmartDataRow)
		SmartMIDI.Instance.WriteN2import(labResult)
	End Sub

#End Region


End Class
