' Provides one shared SQL Server access object holding a single connection that the query methods
' all run on. Instance returns the current object and creates an empty one with no connection on
' first use. ReInitInstance must be called to build a connection, which it opens at once.
' ExecuteNonQuery collects errors in a returned list rather than throwing, while ExecuteDataTable
' and IsDatabaseExists let exceptions propagate.
Imports System.Data.SqlClient

Public Class SmartSQLClient

    ''' <summary>
    ''' The single shared object; it is replaced as a whole by ReInitInstance rather than changed in
    ''' place.
    ''' </summary>
    Private Shared FInstance As SmartSQLClient

#Region "Foundation Property Preparation"
    Private FSmartSQLClientConnectionString As String
    Private FSmartSQLClientConnection As SqlConnection
    Private FSmartSQLClientCommand As SqlCommand
    Private FSmartSQLClientTransaction As SqlTransaction
    Private FSmartSQLClientDataAdapter As SqlDataAdapter

    Public Property SmartSQLClientConnectionString() As String
        Get
            Return FSmartSQLClientConnectionString
        End Get
        Set(ByVal Value As String)
            FSmartSQLClientConnectionString = Value
        End Set
    End Property
    Public Property SmartSQLClientConnection() As SqlConnection
        Get
            Return FSmartSQLClientConnection
        End Get
        Set(ByVal Value As SqlConnection)
            FSmartSQLClientConnection = Value
        End Set
    End Property
#End Region

    Private Sub New()
        FSmartSQLClientTransaction = Nothing
    End Sub

    Private Sub New(strConnectionString As String)
        FSmartSQLClientTransaction = Nothing
        FSmartSQLClientConnectionString = strConnectionString
        FSmartSQLClientConnection = New SqlConnection(SmartSQLClientConnectionString)
        TestConnection()
    End Sub
    Public Shared Function Instance() As SmartSQLClient
        If FInstance Is Nothing Then
            ' The parameterless constructor sets no connection, so query methods fail on this
            ' object until ReInitInstance has run.
            FInstance = New SmartSQLClient()
        End If
        Return FInstance
    End Function
    Public Shared Sub ReInitInstance(strConnectionString As String)
        Dim oldInstance As SmartSQLClient = FInstance
        ' The new object is stored before the old connection is disposed, so the shared reference
        ' is never left pointing at a disposed connection.
        FInstance = New SmartSQLClient(strConnectionString)
        If oldInstance IsNot Nothing AndAlso oldInstance.FSmartSQLClientConnection IsNot Nothing Then
            oldInstance.FSmartSQLClientConnection.Dispose()
        End If
    End Sub

    Public Shared Sub ReInitInstance()
        ' The connection string comes from SmartServerEmbeddedDB, so that object must be ready
        ' before this overload is used.
        ReInitInstance(SmartServerEmbeddedDB.Instance.DatabaseConnectionString)
    End Sub
    Public Function TestConnection() As Boolean
        Dim IsConnectionSuccess As Boolean = False
        Try
            ' Closing first makes Open work whatever state the connection was in, since closing a
            ' closed connection does nothing.
            SmartSQLClientConnection.Close()
            SmartSQLClientConnection.Open()
            IsConnectionSuccess = True
        Catch ex As Exception
            IsConnectionSuccess = False
        End Try
        Return IsConnectionSuccess
    End Function

    Public Function CheckConnectionIsOpen() As Boolean
        Dim IsOpen As Boolean = False
        ' A separate short-lived connection is used, so this checks the embedded database's string
        ' and leaves the shared connection alone.
        Dim conDatabase As New SqlConnection(SmartServerEmbeddedDB.Instance.DatabaseConnectionString)
        Try
            conDatabase.Open()
            IsOpen = True
        Catch ex As Exception
            IsOpen = False
        Finally
            conDatabase.Close()
            conDatabase.Dispose()
        End Try

        Return IsOpen
    End Function

#Region "SQL Query Processing for Non-Selected SQL"
    Public Function ExecuteNonQuery(SQL As String) As EldeNixErrMsgList
        Dim errMsgs As New EldeNixErrMsgList
        Try
            Using cmdSQL = New SqlCommand With {.Connection = SmartSQLClientConnection}
                cmdSQL.CommandText = SQL
                cmdSQL.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            ' Errors are returned as text in the list instead of thrown, so callers check the list
            ' to see whether the statement failed.
            errMsgs.Add(ex.ToString)
        End Try

        Return errMsgs
    End Function
    Public Function ExecuteNonQuery(cmd As SqlCommand) As EldeNixErrMsgList
        Dim errMsgs As New EldeNixErrMsgList
        Try
            ' The command's own connection is replaced, so it always runs on the shared
            ' connection.
            cmd.Connection = SmartSQLClientConnection
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            errMsgs.Add(ex.ToString)
        End Try

        Return errMsgs
    End Function
    Public Function ExecuteDataTable(strSQL As String) As DataTable
        Using ds As New DataSet()
            Using cmd As SqlCommand = New SqlCommand With {.Connection = SmartSQLClientConnection}
                ' CommandTimeout is in seconds, so queries may run up to 6000 seconds.
                cmd.CommandTimeout = 6000
                cmd.CommandText = strSQL
                Using da As SqlDataAdapter = New SqlDataAdapter(cmd)
                    da.Fill(ds)
                End Using
            End Using

            ' Only the first result set is returned, and a statement that returns none makes this
            ' index throw.
            Return ds.Tables(0)
        End Using
    End Function

    Public Function IsDatabaseExists(DatabaseName As String) As Boolean
        Using ds As New DataSet()
            Using cmd As SqlCommand = New SqlCommand With {.Connection = SmartSQLClientConnection}
                cmd.CommandText = "Select Name From master.dbo.sysdatabases where name = @name"
                ' The name is sent as a parameter, and a null name is sent as an empty string,
                ' which matches no database.
                cmd.Parameters.AddWithValue("@name", If(DatabaseName, String.Empty))
                Using da As SqlDataAdapter = New SqlDataAdapter(cmd)
                    da.Fill(ds)
                End Using
            End Using

            Return ds.Tables(0).Rows.Count > 0
        End Using
    End Function

#End Region

End Class
