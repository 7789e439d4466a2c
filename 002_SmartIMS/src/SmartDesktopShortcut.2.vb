' Checks for and creates Windows shortcut (.lnk) files that launch this application's executable.
' Each CheckShortcut overload tests whether the shortcut file already exists, on the desktop or in
' a given folder. If it is missing, the overload asks with a Yes/No dialog and, on Yes, calls the
' CreateShortcut overload that takes the same parameters; if it exists, it only shows an
' information message. Every CreateShortcut overload builds the shortcut through the late-bound
' WScript.Shell COM object, so Option Strict must be off for those member calls to compile.
' Failures are reported by showing the exception message, not by rethrowing.
Option Explicit On
Module SmartDesktopShortcut
    Public Sub CheckShortcut()
        ' The checked path is Desktop\ProductName.lnk, so a product named Inventory gives
        ' ...\Desktop\Inventory.lnk, the same file the parameterless CreateShortcut writes.
        If Not System.IO.File.Exists(My.Computer.FileSystem.SpecialDirectories.Desktop & "\" & Application.ProductName & ".lnk") Then
            'Create if it doesn't exist
            If MessageBox.Show("Continue with creating desktop shortcut for " & Application.ProductName & "?", "Desktop Shortcut", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                'Shortcut for currently existing application.
                CreateShortcut()
            Else
                'Skip code.
            End If
        Else
            'Already exists
            MessageBox.Show("The shortcut for " & Application.ProductName & " already exists.", "Shortcut not created", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' The name changes only the .lnk file name. The shortcut created still points at this
    ''' application's executable.
    ''' </summary>
    Public Sub CheckShortcut(ByVal paramShortcutName As String)
        If Not System.IO.File.Exists(My.Computer.FileSystem.SpecialDirectories.Desktop & "\" & paramShortcutName & ".lnk") Then
            'Create if it doesn't exist
            If MessageBox.Show("Continue with creating desktop shortcut for " & paramShortcutName & "?", "Desktop Shortcut", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                'Shortcut for another application.
                CreateShortcut(paramShortcutName)
            Else
                'Skip code.
            End If
        Else
            'Already exists
            MessageBox.Show("The shortcut for " & paramShortcutName & " already exists.", "Shortcut not created", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' The folder is joined with a backslash, so callers should pass it without a trailing one, or
    ''' the path gets a doubled separator.
    ''' </summary>
    Public Sub CheckShortcut(ByVal paramShortcutPath As String, ByVal paramShortcutName As String)
        If Not System.IO.File.Exists(paramShortcutPath & "\" & paramShortcutName & ".lnk") Then
            'Create if it doesn't exist
            If MessageBox.Show("Continue with creating desktop shortcut for " & paramShortcutName & "?", "Create Shortcut", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                'Shortcut for another application.
                CreateShortcut(paramShortcutPath, paramShortcutName)
            Else
                'Skip code.
            End If
        Else
            'Already exists
            MessageBox.Show("The shortcut for " & paramShortcutName & " already exists.", "Shortcut not created", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Public Sub CreateShortcut()
        Try
            Dim ShortcutObject As Object
            ' The shell's CreateShortcut returns a shortcut object for that path and writes
            ' nothing to disk until Save, which overwrites any file already there.
            ShortcutObject = CreateObject("WScript.Shell").CreateShortcut(My.Computer.FileSystem.SpecialDirectories.Desktop & "\" & Application.ProductName & ".lnk")
            ShortcutObject.TargetPath = Application.StartupPath & "\" & Application.ProductName & ".exe"
            ' A WindowStyle of 1 opens the target in a normal window.
            ShortcutObject.WindowStyle = 1
            ShortcutObject.Save()
        Catch ex As Exception
            ' Errors such as an unwritable folder end here as a message box only, so the caller
            ' cannot tell whether the shortcut was saved.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Public Sub CreateShortcut(ByVal paramShortcutName As String)
        Try
            Dim ShortcutObject As Object
            ShortcutObject = CreateObject("WScript.Shell").CreateShortcut(My.Computer.FileSystem.SpecialDirectories.Desktop & "\" & paramShortcutName & ".lnk")
            ShortcutObject.TargetPath = Application.StartupPath & "\" & Application.ProductName & ".exe"
            ShortcutObject.WindowStyle = 1
            ShortcutObject.Save()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Public Sub CreateShortcut(ByVal paramShortcutPath As String, ByVal paramShortcutName As String)
        Try
            Dim ShortcutObject As Object
            ShortcutObject = CreateObject("WScript.Shell").CreateShortcut(paramShortcutPath & "\" & paramShortcutName & ".lnk")
            ShortcutObject.TargetPath = Application.StartupPath & "\" & Application.ProductName & ".exe"
            ShortcutObject.WindowStyle = 1
            ShortcutObject.Save()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Public Sub CreateShortcut(ByVal paramShortcutPath As String, ByVal paramShortcutName As String, ByVal paramTargetFilePath As String)
        Try
            Dim ShortcutObject As Object
            ShortcutObject = CreateObject("WScript.Shell").CreateShortcut(paramShortcutPath & "\" & paramShortcutName & ".lnk")
            ' paramTargetFilePath is treated as a folder, not a file: the product's exe name is
            ' appended, so C:\Apps gives C:\Apps\ProductName.exe.
            ShortcutObject.TargetPath = paramTargetFilePath & "\" & Application.ProductName & ".exe"
            ShortcutObject.WindowStyle = 1
            ShortcutObject.Save()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
End Module
