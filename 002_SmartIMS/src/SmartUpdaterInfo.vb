' Supplies this program's identity and version details to an external updater program and starts
' either that updater or a switcher tool. A single shared instance records the executable path
' when it is created. getProgramCommand packs name, version, build, path, cover year version and
' preview flags into one semicolon-separated key=value string, which is passed as the updater's
' argument. OpenSmartUpdater first ends any running updater. It then tries a fixed path, then the
' path from SmartServerEmbeddedDB, and finally asks the user to pick the executable, which is
' saved and started. DoSwitch_x86_x64 likewise ends running switcher processes, then starts the
' switcher with a command describing a change from x64 to x86.
Imports System.Diagnostics
Imports System.IO
Public Class SmartUpdaterInfo
	''' <summary>
	''' Created on the first call to Instance and reused by every later call.
	''' </summary>
	Private Shared FInstance As SmartUpdaterInfo

	Private FProgramPath As String

	''' <summary>
	''' Key names written before each '=' in getProgramCommand, so changing one changes the text the
	''' launched updater receives.
	''' </summary>
	Public Const ParamProgramName As String = "ProgramName"
	Public Const ParamProgramVersion As String = "ProgramVersion"
	Public Const ParamProgramBuildNo As String = "ProgramBuild"
	Public Const ParamProgramPreviewNo As String = "ProgramPreview"
	Public Const ParamProgramIsPreviewVersion As String = "ProgramIsPreviewVersion"
	Public Const ParamProgramIsCheckUpdateUsePreviewVersion As String = "ProgramIsCheckUpdateUsePreviewVersion"
	Public Const ParamProgramPath As String = "ProgramPath"
	Public Const ParamCoverYearVersion As String = "CoverYearVersion"

	Public Const SmartUpdaterPath As String = "C:\EldeNix\SmartUpdater\SmartUpdater.exe"
	Public Const DEBUG_SmartUpdaterPath As String = "E:\Working Directory\SmartUpdater\SmartUpdater\bin\Debug\SmartUpdater.exe"

	Public Const ProductName As String = "DynaMod Server Socket"
	Public Const ProductVersion As String = "2026.2"
	Public Const ProductBuild As String = "0007"
	Public Const ProductPreview As String = "0000"
	Public Const IsVersion64Bit As Boolean = True
	Public Const IsPreviewVersion As Boolean = False
	Public Const ProductLicenseName As String = "DynaMod"
	
	''' <summary>
	''' The only input to ProgramIsCheckUpdateUsePreviewVersion: True becomes "Y" and False becomes
	''' "N".
	''' </summary>
	Public Property IsCheckUpdateUsePreviewVersion As Boolean = False

	Public ReadOnly Property ProgramName As String
		Get
			Dim AresultString As String = "DynaModServerSocket_x64"
			Return AresultString
		End Get
	End Property

	Public ReadOnly Property ProgramVersion As String
		Get
			Return ProductVersion
		End Get
	End Property

	Public ReadOnly Property ProgramBuildNo As String
		Get
			Return ProductBuild
		End Get
	End Property

	Public ReadOnly Property ProgramPreviewNo As String
		Get
			Return ProductPreview
		End Get
	End Property

	''' <summary>
	''' Returns a fixed "N" for the command string.
	''' </summary>
	Public ReadOnly Property ProgramIsPreviewVersion As String
		Get
			Dim AresultString As String = "N"
			Return AresultString
		End Get
	End Property

	Public ReadOnly Property ProgramIsCheckUpdateUsePreviewVersion As String
		Get
			Dim AresultString As String
			If IsCheckUpdateUsePreviewVersion Then AresultString = "Y" Else AresultString = "N"
			Return AresultString
		End Get
	End Property

	Public Property ProgramPath As String
		Get
			Return FProgramPath
		End Get
		Set(Value As String)
			FProgramPath = Value
		End Set
	End Property

	''' <summary>
	''' Protected, so callers go through Instance; the path is read once here and can later be
	''' replaced through ProgramPath.
	''' </summary>
	Protected Sub New()
		ProgramPath = Application.ExecutablePath
	End Sub

	Public Shared Function Instance() As SmartUpdaterInfo
		If FInstance Is Nothing Then
			FInstance = New SmartUpdaterInfo()
		End If
		Return FInstance
	End Function

	Public Function getProgramCommand() As String
		' With the default values the string begins
		' "ProgramName=DynaModServerSocket_x64;ProgramVersion=2026.2;ProgramBuild=0007;ProgramPath="
		' followed by the executable path. Values are inserted as they are, and the whole string
		' goes to Process.Start as a single argument string.
		Return $"{ParamProgramName}={ProgramName};{ParamProgramVersion}={ProgramVersion};{ParamProgramBuildNo}={ProgramBuildNo};{ParamProgramPath}={ProgramPath};{ParamCoverYearVersion}={SmartCover.Instance().CoverYearVersion};{ParamProgramIsCheckUpdateUsePreviewVersion}={ProgramIsCheckUpdateUsePreviewVersion};{ParamProgramIsPreviewVersion}={ProgramIsPreviewVersion};{ParamProgramPreviewNo}={ProgramPreviewNo}"
	End Function

	Public Shared Sub KillSmartUpdater()
		' The name is matched without ".exe". Each match is killed and waited for, so a new
		' updater is not started beside an old one.
		Dim AProcessList() As Process = Diagnostics.Process.GetProcessesByName("SmartUpdater")
		Dim AnySmartUpdaterProcess As New Process
		For Each AnySmartUpdaterProcess In AProcessList
			Try
				AnySmartUpdaterProcess.Kill()
				AnySmartUpdaterProcess.WaitForExit()
			Catch ex As System.ComponentModel.Win32Exception
				' The process could not be ended (for example, access denied).
			Catch ex As InvalidOperationException
				' The process has already exited.
			End Try
		Next
	End Sub

	Public Shared Sub OpenSmartUpdater()
		KillSmartUpdater()
		Try
			' First attempt uses the fixed install path; any exception, such as a missing file,
			' moves on to the stored path.
			Process.Start(SmartUpdaterPath, Instance().getProgramCommand)
		Catch ex As Exception
			Try
				' An empty stored path means no executable has been chosen yet, so the user is
				' asked. If starting a stored path throws, the outer catch also ends up asking the
				' user.
				If SmartServerEmbeddedDB.Instance().retrieveSmartUpdaterPath().ToString() = String.Empty Then
					UpdateSmartUpdaterPath()
				Else
					Process.Start(SmartServerEmbeddedDB.Instance().retrieveSmartUpdaterPath(), Instance().getProgramCommand)
				End If
			Catch ex2 As Exception
				Try
					UpdateSmartUpdaterPath()
				Catch ex3 As Exception
					' Reached only when the file dialog or its follow-up start throws.
					ServerMessageBox.Show(ex3.Message, "SmartUpdater.exe Not Found", MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1)
				End Try
			End Try
		End Try
	End Sub

	Private Shared Sub UpdateSmartUpdaterPath()
		Using dlgOpenFile As New OpenFileDialog
			dlgOpenFile.CheckFileExists = True
			dlgOpenFile.CheckPathExists = True
			dlgOpenFile.Multiselect = False
			dlgOpenFile.Filter = "exe (*.exe)|*.exe"
			dlgOpenFile.Title = "Select Smart Updater"
			' Cancelling the dialog does nothing: nothing is stored and nothing is started.
			If dlgOpenFile.ShowDialog = DialogResult.OK Then
				' Only the file name part is compared, so a file under a different name is
				' rejected and no path is saved.
				If dlgOpenFile.SafeFileName = "SmartUpdater.exe" Then
					SmartServerEmbeddedDB.Instance().UpdateSmartUpdaterPath(dlgOpenFile.FileName)
					Process.Start(dlgOpenFile.FileName, Instance().getProgramCommand)
				Else
					ServerMessageBox.Show("Please select Smart Updater program only.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1)
				End If
			End If
		End Using
	End Sub

	Public Shared Sub RegisterScript()

	End Sub

	Public Shared Sub DoSwitch_x86_x64()
		' Here no exceptions are caught, so a process that cannot be ended stops the method before
		' the switcher is started.
		Dim AProcessList() As Process = Diagnostics.Process.GetProcessesByName("SmartSwitcherX")
		Dim AnySmartUpdaterProcess As New Process
		For Each AnySmartUpdaterProcess In AProcessList
			AnySmartUpdaterProcess.Kill()
			AnySmartUpdaterProcess.WaitForExit()
		Next
		
		Dim ATargetZipFullFileName As String = String.Empty
		Dim ATargetDeployToDirectory As String = String.Empty
		Dim ATargetProgramFullFileName As String = String.Empty
		Dim ATargetChangeFrom As String = String.Empty
		Dim ATargetChangeTo As String = String.Empty
		ATargetDeployToDirectory = Application.StartupPath
		ATargetProgramFullFileName = Application.ExecutablePath
		ATargetChangeFrom = "x64"
		ATargetChangeTo = "x86"
		' For a StartupPath of "C:\App", this gives "C:\App\x86.zip", and the switcher is started
		' from "C:\App\SmartSwitcherX\SmartSwitcherX.exe".
		ATargetZipFullFileName = String.Format("{0}\x86.zip", Application.StartupPath)
		Dim ACommand As String = $"TargetZipFullFileName={ATargetZipFullFileName};TargetDeployToDirectory={ATargetDeployToDirectory};TargetProgramFullFileName={ATargetProgramFullFileName};TargetChangeFrom={ATargetChangeFrom};TargetChangeTo={ATargetChangeTo}"
		Try
			Process.Start( ($"{Application.StartupPath}\SmartSwitcherX\SmartSwitcherX.exe"), ACommand)
		Catch ex As Exception
			ServerMessageBox.Show("Failed to start Smart Switcher Program. (SmartSwitcherX.exe)", "Smart Switcher", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
		End Try
	End Sub
End Class
