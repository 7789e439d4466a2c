' Holds this program's identity values and starts the external SmartUpdater and SmartSwitcherX
' helper programs with semicolon-separated key=value arguments. One shared instance is created
' lazily by Instance and supplies the argument string built by getProgramCommand. OpenSmartUpdater
' first stops any running SmartUpdater, then tries to start it from a fixed path, then from the
' path stored in the embedded database, and finally asks the user to pick the file. The user's
' choice is saved so the stored-path attempt can succeed next time. DoSwitch_x86_x64 likewise
' stops SmartSwitcherX before starting it with deployment arguments.
Imports System.Windows.Forms
Imports System.Diagnostics
Public Class SmartUpdaterInfo

    ''' <summary>
    ''' Shared by all callers and created on the first call to Instance, so ProgramPath is captured
    ''' once.
    ''' </summary>
    Private Shared FInstance As SmartUpdaterInfo
    Private FProgramPath As String

    Public ReadOnly Property ProgramName() As String
        Get
            Dim result As String = "DynaModServerSocket"
            Return result
        End Get
    End Property
    Public ReadOnly Property ProgramVersion() As String
        Get
            Return SmartUpdaterInfo.ProductVersion
        End Get
    End Property
    Public ReadOnly Property ProgramBuildNo() As String
        Get
            Return SmartUpdaterInfo.ProductBuild
        End Get
    End Property
    Public Property ProgramPath() As String
        Get
            Return FProgramPath
        End Get
        Set(ByVal Value As String)
            FProgramPath = Value
        End Set
    End Property

    Public Const ParamProgramName As String = "ProgramName"
    Public Const ParamProgramVersion As String = "ProgramVersion"
    Public Const ParamProgramBuildNo As String = "ProgramBuild"
    Public Const ParamProgramPath As String = "ProgramPath"
    Public Const ParamCoverYearVersion As String = "CoverYearVersion"
    Public Const SmartUpdaterPath As String = "C:\EldeNix\SmartUpdater\SmartUpdater.exe"
    Public Const DEBUG_SmartUpdaterPath As String = "E:\Working Directory\SmartUpdater\SmartUpdater\bin\Debug\SmartUpdater.exe"
    Public Const ProductName As String = "DynaMod Server Socket"
    Public Const ProductVersion As String = "2025.1"
    Public Const ProductBuild As String = "0001"
    Public Const IsVersion64Bit As Boolean = False
    Public Const ProductLicenseName As String = "DynaMod"

    ''' <summary>
    ''' Protected so outside code obtains the object through Instance; the path defaults to the
    ''' running executable.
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

    Function getProgramCommand() As String
        Dim Result As String = String.Empty
        ' Gives, for example,
        ' "ProgramName=DynaModServerSocket;ProgramVersion=2025.1;ProgramBuild=0001;ProgramPath=<exe
        ' path>;CoverYearVersion=<value>", with the last value read from SmartCover's shared
        ' instance on every call.
        Result = String.Format("{0}={1};{2}={3};{4}={5};{6}={7};{8}={9}", ParamProgramName, ProgramName, ParamProgramVersion, ProgramVersion, ParamProgramBuildNo, ProgramBuildNo, ParamProgramPath, ProgramPath, ParamCoverYearVersion, SmartCover.Instance().CoverYearVersion)
        Return Result
    End Function

    Public Shared Sub KillSmartUpdater()
        'Make sure never have multiple program running
        Dim Processes() As Process = Process.GetProcessesByName("SmartUpdater")
        Dim Temp As New Process


        ' Each matching process is killed and then awaited; a failure on one process is swallowed
        ' so the loop still reaches the rest.
        For Each Temp In Processes
            Try
                Temp.Kill() : Temp.WaitForExit()
            Catch ex As System.ComponentModel.Win32Exception
                ' The process could not be ended (for example, access denied).
            Catch ex As InvalidOperationException
                ' The process has already exited.
            End Try
        Next
    End Sub

    Public Shared Sub OpenSmartUpdater()
        'Make sure never have multiple program running
        KillSmartUpdater()

        Try
            ' Any exception here, such as a missing file at the fixed path, falls through to the
            ' stored path.
            Process.Start(SmartUpdaterPath, Instance.getProgramCommand())
        Catch ex As Exception
            Try
                ' An empty stored path means no earlier selection was saved, so the user is asked
                ' to choose one.
                If SmartServerEmbeddedDB.Instance.retrieveSmartUpdaterPath.ToString() = String.Empty Then
                    'Can't find anything.
                    ' Ask for user to select Smart Updater path.! and save it.
                    UpdateSmartUpdaterPath()
                Else
                    Process.Start(SmartServerEmbeddedDB.Instance.retrieveSmartUpdaterPath(), Instance.getProgramCommand())
                End If

            Catch ExInner As Exception
                ' Reached when the stored path also fails to start; the user is prompted again,
                ' and any error from that prompt is only shown in a message box.
                Try
                    UpdateSmartUpdaterPath()
                Catch ExMostInner As Exception
                    MessageBox.Show(ExMostInner.Message, "SmartUpdater.exe Not Found", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

            End Try

        End Try
    End Sub

    Private Shared Sub UpdateSmartUpdaterPath()
        'WE DONT HAVE THE PATH!
        Using fd As New OpenFileDialog()


            fd.CheckFileExists = True
            fd.CheckPathExists = True
            fd.Multiselect = False
            fd.Filter = "exe (*.exe)|*.exe"

            fd.Title = "Select Smart Updater"


            ' Cancelling the dialog saves nothing and starts nothing.
            If fd.ShowDialog() = DialogResult.OK Then

                ' The comparison is exact and case-sensitive, so only a file named
                ' "SmartUpdater.exe" is accepted; its full path is saved before launching.
                If fd.SafeFileName = "SmartUpdater.exe" Then
                    'WE HAVE FOUND THE PATH!
                    SmartServerEmbeddedDB.Instance().UpdateSmartUpdaterPath(fd.FileName)
                    Process.Start(fd.FileName, Instance.getProgramCommand())
                Else
                    MessageBox.Show("Please select Smart Updater program only.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

                End If

            End If


        End Using
    End Sub

    Public Shared Sub RegisterScript()

    End Sub

    Public Shared Sub DoSwitch_x86_x64()
        Dim Processes() As Process = Process.GetProcessesByName("SmartSwitcherX")
        Dim Temp As New Process

        'Make sure Smart Switcher is not running.
        For Each Temp In Processes
            ' No Try surrounds these calls, so an exception from Kill or WaitForExit leaves the
            ' method before the switcher is started.
            Temp.Kill() : Temp.WaitForExit()
        Next

        Dim FilePath As String = String.Empty
        Dim DeployToPath As String = String.Empty
        Dim ProgramToExecute As String = String.Empty
        Dim ChangeFrom As String = "x86" 'x64, x86
        Dim ChangeTo As String = "x64" 'x64, x86

        DeployToPath = Application.StartupPath
        ProgramToExecute = Application.ExecutablePath
        ' The archive is looked for as x64.zip beside the executable, and the switch direction is
        ' fixed from x86 to x64.
        FilePath = String.Format("{0}\x64.zip", Application.StartupPath)

        ' Uses the same key=value;key=value layout as getProgramCommand, with five entries.
        Dim C As String = String.Format("{0}={1};{2}={3};{4}={5};{6}={7};{8}={9}", "TargetZipFullFileName", FilePath, "TargetDeployToDirectory", DeployToPath, "TargetProgramFullFileName", ProgramToExecute, "TargetChangeFrom", ChangeFrom, "TargetChangeTo", ChangeTo)

        Try


            ' The switcher is run from the SmartSwitcherX subfolder of the startup directory; a
            ' start failure only shows a message.
            Process.Start(String.Format("{0}\SmartSwitcherX\SmartSwitcherX.exe", Application.StartupPath), C)
        Catch ex As Exception
            MessageBox.Show("Failed to start Smart Switcher Program. (SmartSwitcherX.exe)", "Smart Switcher", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try


    End Sub

End Class
