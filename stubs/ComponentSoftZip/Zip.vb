' Stands in for ComponentSoft's zip component (ComponentSoft.Compression.Zip with
' ComponentSoft.IO.TransferOptions), which the service uses to pack a data file into a new zip and
' the new-database screen uses to unpack the database backup it ships. The work is handed on to
' System.IO.Compression (ZipArchive, ZipFile).
Imports System.IO
Imports System.IO.Compression
Imports System.Text.RegularExpressions

Namespace IO

    ''' <summary>What ExtractAll does with a file that already exists in the target folder.</summary>
    Public Enum FileExistsResolveAction
        Replace
        Skip
    End Enum

    ''' <summary>How ExtractAll copies the archive's files out.</summary>
    Public Class TransferOptions
        ''' <param name="flatten">True: every file goes straight into the target folder, leaving out its folders in the archive.</param>
        ''' <param name="recursive">True: files in the archive's subfolders are taken too; False: only the top level.</param>
        ''' <param name="createEmptyDirectories">True: empty folders in the archive are made in the target.</param>
        ''' <param name="skipMask">Wildcard (* and ?) of file names that are left in the archive; empty leaves none.</param>
        ''' <param name="fileExistsAction">What to do when the target file exists.</param>
        Public Sub New(flatten As Boolean, recursive As Boolean, createEmptyDirectories As Boolean, skipMask As String, fileExistsAction As FileExistsResolveAction)
            Me.Flatten = flatten
            Me.Recursive = recursive
            Me.CreateEmptyDirectories = createEmptyDirectories
            Me.SkipMask = skipMask
            Me.FileExistsAction = fileExistsAction
        End Sub

        Public ReadOnly Property Flatten As Boolean
        Public ReadOnly Property Recursive As Boolean
        Public ReadOnly Property CreateEmptyDirectories As Boolean
        Public ReadOnly Property SkipMask As String
        Public ReadOnly Property FileExistsAction As FileExistsResolveAction

        Friend Function IsSkipped(fileName As String) As Boolean
            If String.IsNullOrEmpty(SkipMask) Then Return False
            Dim pattern As String = "^" & Regex.Escape(SkipMask).Replace("\*", ".*").Replace("\?", ".") & "$"
            Return Regex.IsMatch(fileName, pattern, RegexOptions.IgnoreCase)
        End Function
    End Class

End Namespace

Namespace Compression

    ''' <summary>A zip file: opened by New(path) to read it, or made by Create(path) to add files.</summary>
    Public Class Zip
        Implements IDisposable

        Private FArchive As ZipArchive

        Public Sub New()
        End Sub

        ''' <summary>Opens an existing zip file for reading.</summary>
        Public Sub New(fileName As String)
            FArchive = ZipFile.OpenRead(fileName)
        End Sub

        ''' <summary>Starts a new zip file at fileName, replacing any file there.</summary>
        Public Sub Create(fileName As String)
            Close()
            FArchive = New ZipArchive(New FileStream(fileName, FileMode.Create, FileAccess.ReadWrite), ZipArchiveMode.Create)
        End Sub

        ''' <summary>Adds the file at the top level of the archive under its own name.</summary>
        Public Sub AddFile(fileName As String)
            If FArchive Is Nothing OrElse FArchive.Mode = ZipArchiveMode.Read Then Throw New InvalidOperationException("The zip file was not created for adding files.")
            FArchive.CreateEntryFromFile(fileName, Path.GetFileName(fileName), CompressionLevel.Optimal)
        End Sub

        ''' <summary>Copies the archive's files into folder as the options say.</summary>
        Public Sub ExtractAll(folder As String, options As ComponentSoft.IO.TransferOptions)
            If FArchive Is Nothing Then Throw New InvalidOperationException("No zip file is open.")
            Dim root As String = Path.GetFullPath(folder).TrimEnd(Path.DirectorySeparatorChar) & Path.DirectorySeparatorChar
            Directory.CreateDirectory(root)
            For Each entry As ZipArchiveEntry In FArchive.Entries
                Dim entryPath As String = entry.FullName.Replace("\"c, "/"c)
                Dim inSubfolder As Boolean = entryPath.TrimEnd("/"c).Contains("/")
                If inSubfolder AndAlso Not options.Recursive Then Continue For
                Dim relative As String = If(options.Flatten, entry.Name, entryPath.Replace("/"c, Path.DirectorySeparatorChar))
                Dim target As String = Path.GetFullPath(Path.Combine(root, relative))
                If Not target.StartsWith(root, StringComparison.Ordinal) AndAlso target & Path.DirectorySeparatorChar <> root Then
                    Throw New IOException("The zip entry " & entry.FullName & " points outside the target folder.")
                End If
                If entry.Name.Length = 0 Then
                    If options.CreateEmptyDirectories AndAlso Not options.Flatten Then Directory.CreateDirectory(target)
                    Continue For
                End If
                If options.IsSkipped(entry.Name) Then Continue For
                If File.Exists(target) AndAlso options.FileExistsAction = ComponentSoft.IO.FileExistsResolveAction.Skip Then Continue For
                Directory.CreateDirectory(Path.GetDirectoryName(target))
                entry.ExtractToFile(target, True)
            Next
        End Sub

        ''' <summary>Finishes the archive (a created one is written out) and releases the file.</summary>
        Public Sub Close()
            If FArchive IsNot Nothing Then
                FArchive.Dispose()
                FArchive = Nothing
            End If
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub
    End Class

End Namespace
