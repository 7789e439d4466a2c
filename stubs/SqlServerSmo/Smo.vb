' Stands in for SQL Server Management Objects, Microsoft.SqlServer.Management.Smo: Server (its
' version and databases), Backup and Restore of a whole database to or from backup files, with the
' progress and completion events the screens show. Each job builds its T-SQL (BACKUP, RESTORE,
' ALTER DATABASE ... SET ONLINE) with parameters and runs it through the ServerConnection's SqlClient
' connection; the server's "n percent processed" messages become PercentComplete events.
Imports System.Collections.Generic
Imports System.Data
Imports System.Data.SqlClient
Imports System.Text
Imports System.Text.RegularExpressions
Imports Microsoft.SqlServer.Management.Common

Namespace Smo

    Public Enum DeviceType
        File = 2
    End Enum

    Public Enum BackupActionType
        Database = 0
        Log = 2
    End Enum

    Public Enum RestoreActionType
        Database = 0
        Log = 2
    End Enum

    Public Enum BackupTruncateLogType
        TruncateOnly = 0
        NoTruncate = 1
        Truncate = 2
    End Enum

    Public Class PercentCompleteEventArgs
        Inherits ServerMessageEventArgs

        Public Sub New(percent As Integer, message As String)
            MyBase.New(message)
            Me.Percent = percent
        End Sub

        Public ReadOnly Property Percent As Integer
    End Class

    Public Delegate Sub PercentCompleteEventHandler(sender As Object, e As PercentCompleteEventArgs)

    Public Class Server

        Private FInformation As Information

        Public Sub New(serverConnection As ServerConnection)
            ConnectionContext = serverConnection
            Databases = New DatabaseCollection(Me)
        End Sub

        Public ReadOnly Property ConnectionContext As ServerConnection
        Public ReadOnly Property Databases As DatabaseCollection

        ''' <summary>Version facts, read from the connection on first use.</summary>
        Public ReadOnly Property Information As Information
            Get
                If FInformation Is Nothing Then FInformation = New Information(ConnectionContext.SqlConnectionObject.ServerVersion)
                Return FInformation
            End Get
        End Property

        ''' <summary>Forgets what was read from the server, so the next use asks again.</summary>
        Public Sub Refresh()
            FInformation = Nothing
        End Sub
    End Class

    Public Class Information
        Public Sub New(serverVersion As String)
            Version = New Version(serverVersion)
        End Sub

        Public ReadOnly Property Version As Version

        Public ReadOnly Property VersionMajor As Integer
            Get
                Return Version.Major
            End Get
        End Property
    End Class

    Public Class DatabaseCollection
        Private ReadOnly FServer As Server

        Friend Sub New(server As Server)
            FServer = server
        End Sub

        ''' <summary>The database of that name on the server, or Nothing when there is none.</summary>
        Default Public ReadOnly Property Item(name As String) As Database
            Get
                Using command As SqlCommand = FServer.ConnectionContext.CreateCommand("SELECT COUNT(*) FROM sys.databases WHERE name = @name")
                    command.Parameters.Add("@name", SqlDbType.NVarChar, 128).Value = name
                    If CInt(command.ExecuteScalar()) = 0 Then Return Nothing
                End Using
                Return New Database(FServer, name)
            End Get
        End Property

        ''' <summary>Each lookup asks the server again, so no list is kept that could be out of date.</summary>
        Public Sub Refresh()
        End Sub
    End Class

    Public Class Database
        Private ReadOnly FServer As Server

        Friend Sub New(server As Server, name As String)
            FServer = server
            Me.Name = name
        End Sub

        Public ReadOnly Property Name As String

        Public Sub SetOnline()
            Using command As SqlCommand = FServer.ConnectionContext.CreateCommand(
                "DECLARE @sql nvarchar(max) = N'ALTER DATABASE ' + QUOTENAME(@name) + N' SET ONLINE'; EXEC (@sql);")
                command.Parameters.Add("@name", SqlDbType.NVarChar, 128).Value = Name
                command.ExecuteNonQuery()
            End Using
        End Sub
    End Class

    Public Class BackupDeviceItem
        Public Sub New(name As String, deviceType As DeviceType)
            Me.Name = name
            Me.DeviceType = deviceType
        End Sub

        Public ReadOnly Property Name As String
        Public ReadOnly Property DeviceType As DeviceType
    End Class

    Public Class BackupDeviceList
        Inherits List(Of BackupDeviceItem)

        Public Sub AddDevice(name As String, deviceType As DeviceType)
            Add(New BackupDeviceItem(name, deviceType))
        End Sub
    End Class

    Public Class RelocateFile
        Public Sub New(logicalFileName As String, physicalFileName As String)
            Me.LogicalFileName = logicalFileName
            Me.PhysicalFileName = physicalFileName
        End Sub

        Public Property LogicalFileName As String
        Public Property PhysicalFileName As String
    End Class

    ''' <summary>What Backup and Restore share: database, devices, and running the statement with progress.</summary>
    Public MustInherit Class BackupRestoreBase

        Private Shared ReadOnly PercentPattern As New Regex("^\s*(\d+)\s+percent\s+processed", RegexOptions.IgnoreCase)

        Public Property Database As String
        Public ReadOnly Property Devices As New BackupDeviceList()
        ''' <summary>Every how many percent PercentComplete is raised (the STATS option).</summary>
        Public Property PercentCompleteNotification As Integer = 10

        Public Event PercentComplete As PercentCompleteEventHandler
        Public Event Complete As ServerMessageEventHandler

        ''' <summary>Adds the devices as "DISK = @devN, ..." to the statement.</summary>
        Protected Sub AppendDevices(sql As StringBuilder, command As SqlCommand)
            If Devices.Count = 0 Then Throw New InvalidOperationException("No backup device was given.")
            For i As Integer = 0 To Devices.Count - 1
                If i > 0 Then sql.Append(", ")
                sql.Append("DISK = @dev").Append(i)
                command.Parameters.Add("@dev" & i, SqlDbType.NVarChar, 260).Value = Devices(i).Name
            Next
        End Sub

        Protected Sub AppendStats(options As List(Of String))
            If PercentCompleteNotification > 0 Then options.Add("STATS = " & Math.Min(PercentCompleteNotification, 100).ToString())
        End Sub

        ''' <summary>Runs the statement, raising PercentComplete for each progress message and Complete at the end.</summary>
        Protected Sub Execute(command As SqlCommand)
            Dim lastMessage As String = String.Empty
            Dim handler As SqlInfoMessageEventHandler =
                Sub(sender As Object, e As SqlInfoMessageEventArgs)
                    For Each item As SqlError In e.Errors
                        lastMessage = item.Message
                        Dim m As Match = PercentPattern.Match(item.Message)
                        If m.Success Then RaiseEvent PercentComplete(Me, New PercentCompleteEventArgs(CInt(m.Groups(1).Value), item.Message))
                    Next
                End Sub
            AddHandler command.Connection.InfoMessage, handler
            Try
                command.ExecuteNonQuery()
            Finally
                RemoveHandler command.Connection.InfoMessage, handler
            End Try
            RaiseEvent Complete(Me, New ServerMessageEventArgs(lastMessage))
        End Sub
    End Class

    Public Class Backup
        Inherits BackupRestoreBase

        Public Property Action As BackupActionType = BackupActionType.Database
        Public Property BackupSetName As String
        Public Property BackupSetDescription As String
        ''' <summary>True: only the changes since the last full backup (DIFFERENTIAL).</summary>
        Public Property Incremental As Boolean
        Public Property LogTruncation As BackupTruncateLogType = BackupTruncateLogType.Truncate

        ''' <summary>BACKUP DATABASE (or LOG) @db TO DISK = ... WITH ..., run on the server's connection.</summary>
        Public Sub SqlBackup(srv As Server)
            Using command As SqlCommand = srv.ConnectionContext.CreateCommand(String.Empty)
                Dim sql As New StringBuilder()
                sql.Append(If(Action = BackupActionType.Log, "BACKUP LOG @db TO ", "BACKUP DATABASE @db TO "))
                command.Parameters.Add("@db", SqlDbType.NVarChar, 128).Value = Database
                AppendDevices(sql, command)
                Dim options As New List(Of String)
                If Incremental AndAlso Action = BackupActionType.Database Then options.Add("DIFFERENTIAL")
                If Action = BackupActionType.Log AndAlso LogTruncation = BackupTruncateLogType.NoTruncate Then options.Add("NO_TRUNCATE")
                If BackupSetName IsNot Nothing Then
                    options.Add("NAME = @name")
                    command.Parameters.Add("@name", SqlDbType.NVarChar, 128).Value = BackupSetName
                End If
                If BackupSetDescription IsNot Nothing Then
                    options.Add("DESCRIPTION = @description")
                    command.Parameters.Add("@description", SqlDbType.NVarChar, 255).Value = BackupSetDescription
                End If
                AppendStats(options)
                If options.Count > 0 Then sql.Append(" WITH ").Append(String.Join(", ", options))
                command.CommandText = sql.ToString()
                Execute(command)
            End Using
        End Sub
    End Class

    Public Class Restore
        Inherits BackupRestoreBase

        Public Property Action As RestoreActionType = RestoreActionType.Database
        ''' <summary>True: overwrite an existing database of that name (REPLACE).</summary>
        Public Property ReplaceDatabase As Boolean
        ''' <summary>Where each logical file of the backup is put (MOVE ... TO ...).</summary>
        Public ReadOnly Property RelocateFiles As New List(Of RelocateFile)()

        ''' <summary>RESTORE DATABASE (or LOG) @db FROM DISK = ... WITH MOVE ..., REPLACE, STATS, run on the server's connection.</summary>
        Public Sub SqlRestore(srv As Server)
            Using command As SqlCommand = srv.ConnectionContext.CreateCommand(String.Empty)
                Dim sql As New StringBuilder()
                sql.Append(If(Action = RestoreActionType.Log, "RESTORE LOG @db FROM ", "RESTORE DATABASE @db FROM "))
                command.Parameters.Add("@db", SqlDbType.NVarChar, 128).Value = Database
                AppendDevices(sql, command)
                Dim options As New List(Of String)
                For i As Integer = 0 To RelocateFiles.Count - 1
                    options.Add(String.Format("MOVE @logical{0} TO @physical{0}", i))
                    command.Parameters.Add("@logical" & i, SqlDbType.NVarChar, 128).Value = RelocateFiles(i).LogicalFileName
                    command.Parameters.Add("@physical" & i, SqlDbType.NVarChar, 260).Value = RelocateFiles(i).PhysicalFileName
                Next
                If ReplaceDatabase Then options.Add("REPLACE")
                AppendStats(options)
                If options.Count > 0 Then sql.Append(" WITH ").Append(String.Join(", ", options))
                command.CommandText = sql.ToString()
                Execute(command)
            End Using
        End Sub
    End Class

End Namespace
