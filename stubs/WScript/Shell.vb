' Stands in for the Windows Script Host shell object that SmartDesktopShortcut makes with
' CreateObject("WScript.Shell") to put a shortcut to the server on the desktop. The class carries
' the ProgId "WScript.Shell"; Mono's CreateObject finds it in this assembly beside the exe (the
' SmartIMS project references it so it is copied there). CreateShortcut(path) gives a shortcut whose
' Save writes a text shortcut file (desktop-entry form) at that path; on Linux it starts an .exe
' as the README does, with Mono and MONO_IOMAP=all.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text

<ComVisible(True), ProgId("WScript.Shell")>
Public Class Shell

    ''' <summary>A shortcut to be written at path; nothing is written until its Save.</summary>
    Public Function CreateShortcut(path As String) As Shortcut
        Return New Shortcut(path)
    End Function

End Class

<ComVisible(True)>
Public Class Shortcut

    Private ReadOnly FPath As String

    Friend Sub New(path As String)
        FPath = path
    End Sub

    ''' <summary>The program the shortcut starts.</summary>
    Public Property TargetPath As String = String.Empty

    ''' <summary>1 normal window, 3 maximized, 7 minimized.</summary>
    Public Property WindowStyle As Integer = 1

    ''' <summary>Writes the shortcut file (replacing one that is there), making its folder if needed.</summary>
    Public Sub Save()
        Dim fileName As String = ToLocalPath(FPath)
        Dim target As String = ToLocalPath(TargetPath)
        If target.Length > 0 Then target = Path.GetFullPath(target)
        Dim command As String = """" & target & """"
        If Path.DirectorySeparatorChar = "/"c AndAlso target.EndsWith(".exe", StringComparison.OrdinalIgnoreCase) Then command = "env MONO_IOMAP=all mono " & command
        Dim text As New StringBuilder()
        text.AppendLine("[Desktop Entry]")
        text.AppendLine("Type=Application")
        text.AppendLine("Name=" & Path.GetFileNameWithoutExtension(fileName))
        text.AppendLine("Exec=" & command)
        If target.Length > 0 Then text.AppendLine("Path=" & Path.GetDirectoryName(target))
        text.AppendLine("X-WindowStyle=" & WindowStyle.ToString())
        Dim folder As String = Path.GetDirectoryName(Path.GetFullPath(fileName))
        If Not String.IsNullOrEmpty(folder) Then Directory.CreateDirectory(folder)
        File.WriteAllText(fileName, text.ToString(), New UTF8Encoding(False))
    End Sub

    ''' <summary>The callers join paths with "\"; on Linux that becomes "/".</summary>
    Private Shared Function ToLocalPath(value As String) As String
        If value Is Nothing Then Return String.Empty
        Return If(Path.DirectorySeparatorChar = "/"c, value.Replace("\"c, "/"c), value)
    End Function

End Class
