' Restores a SQL Server database from a backup file through SMO, replacing any existing database
' of that name and moving its data and log files to given folders. The two overloads differ in how
' they connect, how they build file paths and which logical file names they relocate. Both run the
' restore synchronously, then refresh the server's database list and set the database online.
' Progress notifications move a caller-supplied progress bar and are re-raised, along with
' completion, as this class's own events.
Imports Microsoft.SqlServer.Management.Smo
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports System.Windows.Forms
Imports Microsoft.SqlServer.Management.Common

Namespace SqlServerBackupRestore
Public Class RestoreHelper

    ''' <summary>
    ''' Assigned at the start of each RestoreDatabase call, before any progress notification can
    ''' reach SetProgressBarPosition.
    ''' </summary>
    Public FPBarRestore As ProgressBarBaseControl

    Public Sub RestoreDatabase(databaseName As String, filePath As String, serverName As String, userName As String, password As String, dataFilePath As String, logFilePath As String, ByRef pbar As ProgressBarBaseControl)
        FPBarRestore = pbar

        Dim sqlRestore As New Restore()

        'setup the device used for restore
        Dim device As New BackupDeviceItem(filePath, DeviceType.File)
        sqlRestore.Devices.Add(device)

        'specify database to restore
        sqlRestore.Database = databaseName

        'create server connection
        Dim srvConnection As New Microsoft.SqlServer.Management.Common.ServerConnection(serverName, userName, password)
        Dim server As New Server(srvConnection)

        'setup server connection
        Dim db As Database = server.Databases(databaseName)

        'set restore action
        sqlRestore.Action = RestoreActionType.Database
        ' Folder and file name are joined with no separator, so both folder arguments must end
        ' with a backslash. For example, Data\ with database Sales gives Data\Sales.mdf and
        ' Data\Sales_Log.ldf.
        Dim srcMDFPath As String = dataFilePath + databaseName + ".mdf"
        Dim srcLDFPath As String = logFilePath + databaseName + "_Log.ldf"
        'setup file relocation
        Dim originalFile = server.Databases(databaseName)
        Dim mf As New RelocateFile(databaseName, srcMDFPath)

        ' Assumes the backup's logical file names are the database name and the database name plus
        ' _log. A backup with other logical names needs the second overload.
        sqlRestore.RelocateFiles.Add(New RelocateFile(databaseName, srcMDFPath))
        sqlRestore.RelocateFiles.Add(New RelocateFile(databaseName & "_log", srcLDFPath))

        'restore option
        sqlRestore.ReplaceDatabase = True

        'register events
        AddHandler sqlRestore.Complete, AddressOf Me.sqlRestore_Complete
        ' Progress is reported every 10 percent here, and every 1 percent in the other overload.
        sqlRestore.PercentCompleteNotification = 10
        AddHandler sqlRestore.PercentComplete, AddressOf Me.sqlRestore_PercentComplete

        'perform the restore
        sqlRestore.SqlRestore(server)

        ' The collection is refreshed first so that the Database object fetched next reflects the
        ' restored database and not state cached before the restore.
        server.Databases.Refresh()
        db = server.Databases(databaseName)
        db.SetOnline()

        'refresh server components
        server.Refresh()

    End Sub

    ''' <summary>
    ''' Connects through an existing SqlConnection instead of credentials, and relocates the logical
    ''' file names the caller passes, which must match those stored in the backup.
    ''' </summary>
    Public Sub RestoreDatabase(databaseName As String, filePath As String, sqlCon As SqlConnection, dataFilePath As String, logFilePath As String, LogicalDataFileName As String, LogicalLogFileName As String, ByRef pbar As ProgressBarBaseControl)
        FPBarRestore = pbar

        Dim sqlRestore As New Restore()

        'setup the device used for restore
        Dim device As New BackupDeviceItem(filePath, DeviceType.File)
        sqlRestore.Devices.Add(device)

        'specify database to restore
        sqlRestore.Database = databaseName

        'create server connection
        Dim srvConnection As New Microsoft.SqlServer.Management.Common.ServerConnection(sqlCon)
        Dim server As New Server(srvConnection)

        'setup server connection
        Dim db As Database = server.Databases(databaseName)

        'set restore action
        sqlRestore.Action = RestoreActionType.Database
        ' Here a backslash is inserted, so the folders are expected without a trailing one. For
        ' example, Data with Sales gives Data\Sales.mdf.
        Dim srcMDFPath As String = dataFilePath + "\" + databaseName + ".mdf"
        Dim srcLDFPath As String = logFilePath + "\" + databaseName + "_Log.ldf"
        'setup file relocation
        Dim originalFile = server.Databases(databaseName)
        Dim mf As New RelocateFile(databaseName, srcMDFPath)

        sqlRestore.RelocateFiles.Add(New RelocateFile(LogicalDataFileName, srcMDFPath))
        sqlRestore.RelocateFiles.Add(New RelocateFile(LogicalLogFileName, srcLDFPath))

        'restore option
        sqlRestore.ReplaceDatabase = True

        'register events
        sqlRestore.PercentCompleteNotification = 1
        AddHandler sqlRestore.Complete, AddressOf Me.sqlRestore_Complete
        AddHandler sqlRestore.PercentComplete, AddressOf Me.sqlRestore_PercentComplete

        'perform the restore
        sqlRestore.SqlRestore(server)
        server.Databases.Refresh()
        db = server.Databases(databaseName)
        db.SetOnline()

        'refresh server components
        server.Refresh()

    End Sub

    Public Event PercentComplete As EventHandler(Of PercentCompleteEventArgs)

    ''' <summary>
    ''' Moves the stored progress bar first, then forwards the same sender and arguments to this
    ''' class's subscribers.
    ''' </summary>
    Private Sub sqlRestore_PercentComplete(ByVal sender As Object, ByVal e As PercentCompleteEventArgs)
        SetProgressBarPosition(e.Percent)
        RaiseEvent PercentComplete(sender, e)
    End Sub


    Public Event Complete As EventHandler(Of ServerMessageEventArgs)

    Private Sub sqlRestore_Complete(ByVal sender As Object, ByVal e As ServerMessageEventArgs)
        RaiseEvent Complete(sender, e)
    End Sub

    Public Sub SetProgressBarPosition(iPercent As Integer)
        FPBarRestore.EditValue = iPercent
        ' Lets the form repaint the bar while the restore blocks the calling thread. It also
        ' processes other pending UI input, so user actions can run during a restore.
        Application.DoEvents()
    End Sub

End Class
End Namespace
