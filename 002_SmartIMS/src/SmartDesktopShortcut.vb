' Puts a Windows shortcut (.lnk) to this application's executable on the desktop or in a given
' folder. Each CheckShortcut overload looks for an existing .lnk by file name. When none exists,
' it asks the user through ServerPrompts.ConfirmShortcut and on Yes calls the CreateShortcut
' overload with the same arguments; otherwise it reports that the shortcut exists. CreateShortcut
' builds the link through the WScript.Shell COM object and shows any failure in a message box
' instead of throwing.
Imports System.IO
Imports System.Windows.Forms
Module SmartDesktopShortcut
    ''' <summary>
    ''' Uses Application.ProductName as the link name, so with a product name of Inv it looks for
    ''' &lt;Desktop&gt;\Inv.lnk.
    ''' </summary>
    Public Sub CheckShortcut()
        If (Not File.Exists(My.Computer.FileSystem.SpecialDirectories.Desktop + "\" + Application.ProductName + ".lnk")) Then
            ' Only Yes creates the link; No and any other dialog result leave the Select without
            ' doing anything.
            Select Case ServerPrompts.ConfirmShortcut(Application.ProductName, "Desktop Shortcut")
                Case DialogResult.Yes
                    CreateShortcut()
                Case DialogResult.No
                    'do nothing
            End Select
        Else
            ServerMessageBox.Show("The shortcut for " + Application.ProductName + " already exists.", "Shortcut not created", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        End If
    End Sub
    ''' <summary>
    ''' Same flow as the parameterless overload, but the caller picks the link name while the target
    ''' stays this application's executable.
    ''' </summary>
    Public Sub CheckShortcut(ByVal paramShortcutName As String)
        If (Not File.Exists(My.Computer.FileSystem.SpecialDirectories.Desktop + "\" + paramShortcutName + ".lnk")) Then
            Select Case ServerPrompts.ConfirmShortcut(paramShortcutName, "Desktop Shortcut")
                Case DialogResult.Yes
                    CreateShortcut(paramShortcutName)
                Case DialogResult.No
                    'do nothing
            End Select
        Else
            ServerMessageBox.Show("The shortcut for " + paramShortcutName + " already exists.", "Shortcut not created", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        End If
    End Sub
    ''' <summary>
    ''' paramShortcutPath is a folder joined with a literal backslash, so C:\Tools with Inv checks
    ''' C:\Tools\Inv.lnk; the prompt caption here reads Create Shortcut rather than Desktop
    ''' Shortcut.
    ''' </summary>
    Public Sub CheckShortcut(ByVal paramShortcutPath As String, ByVal paramShortcutName As String)
        If (Not File.Exists(paramShortcutPath + "\" + paramShortcutName + ".lnk")) Then
            Select Case ServerPrompts.ConfirmShortcut(paramShortcutName, "Create Shortcut")
                Case DialogResult.Yes
                    CreateShortcut(paramShortcutPath, paramShortcutName)
                Case DialogResult.No
                    'do nothing
            End Select
        Else
            ServerMessageBox.Show("The shortcut for " + paramShortcutName + " already exists.", "Shortcut not created", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        End If
    End Sub
    Public Sub CreateShortcut()
        Try
            ' Declared without a type, so it is Object and the member calls below are late-bound
            ' to the COM shortcut, which needs Option Strict Off.
            Dim objShortcut
            ' CreateShortcut on WScript.Shell only builds the link in memory; nothing is written
            ' to disk until Save.
            objShortcut = CreateObject("WScript.Shell").CreateShortcut(My.Computer.FileSystem.SpecialDirectories.Desktop + "\" + Application.ProductName + ".lnk")
            ' Points at <StartupPath>\<ProductName>.exe, so the link relies on the executable file
            ' being named after the product.
            objShortcut.TargetPath = Application.StartupPath + "\" + Application.ProductName + ".exe"
            objShortcut.WindowStyle() = 1 'WindowStyle is “1" for Normal windows
            objShortcut.Save()
        Catch ex As Exception
            ' Any failure, whether creating the COM object or saving the file, is shown and
            ' swallowed, so callers get no sign that the link was not made.
            ServerMessageBox.Show(ex.Message, "", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)

        End Try
    End Sub
    Public Sub CreateShortcut(ByVal paramShortcutName As String)
        Try
            Dim objShortcut
            objShortcut = CreateObject("WScript.Shell").CreateShortcut(My.Computer.FileSystem.SpecialDirectories.Desktop + "\" + paramShortcutName + ".lnk")
            objShortcut.TargetPath = Application.StartupPath + "\" + Application.ProductName + ".exe"
            objShortcut.WindowStyle() = 1 'WindowStyle is “1" for Normal windows
            objShortcut.Save()
        Catch ex As Exception
            ServerMessageBox.Show(ex.Message, "", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)

        End Try
    End Sub
    ''' <summary>
    ''' Reached from the two-argument CheckShortcut after the user confirms, and writes the link
    ''' into the caller's folder.
    ''' </summary>
    Public Sub CreateShortcut(ByVal paramShortcutPath As String, ByVal paramShortcutName As String)
        Try
            Dim objShortcut
            objShortcut = CreateObject("WScript.Shell").CreateShortcut(paramShortcutPath + "\" + paramShortcutName + ".lnk")
            objShortcut.TargetPath = Application.StartupPath + "\" + Application.ProductName + ".exe"
            objShortcut.WindowStyle() = 1 'WindowStyle is “1" for Normal windows
            objShortcut.Save()
        Catch ex As Exception
            ServerMessageBox.Show(ex.Message, "", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
    ''' <summary>
    ''' paramTargetFilePath is the folder holding the executable, not the file itself: C:\Apps gives
    ''' a target of C:\Apps\&lt;ProductName&gt;.exe.
    ''' </summary>
    Public Sub CreateShortcut(ByVal paramShortcutPath As String, ByVal paramShortcutName As String, ByVal paramTargetFilePath As String)
        Try
            Dim objShortcut
            objShortcut = CreateObject("WScript.Shell").CreateShortcut(paramShortcutPath + "\" + paramShortcutName + ".lnk")
            objShortcut.TargetPath = paramTargetFilePath + "\" + Application.ProductName + ".exe"
            objShortcut.WindowStyle() = 1 'WindowStyle is “1" for Normal windows
            objShortcut.Save()
        Catch ex As Exception
            ServerMessageBox.Show(ex.Message, "", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
End Module
