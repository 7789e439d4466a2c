' A process-wide SQL Server access object that holds one SqlConnection shared by all query
' methods. ReInitInstance builds the instance from a connection string, by default the embedded
' database's, opens the connection at once and disposes the previous one. Instance() then hands
' out that object. Non-query calls report failures through a returned error list, while the table
' queries let exceptions propagate.
Imports System.Data
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Data.SqlDbType

Public Class SmartSQLClient
    Private Shared FInstance As SmartSQLClient

    Private FSmartSQLClientConnectionString As String
    Private FSmartSQLClientConnection As SqlConnection
    Private FSmartSQLClientCommand As SqlCommand
    Private FSmartSQLClientTransaction As SqlTransaction = Nothing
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

    ''' <summary>
    ''' Instance() uses this constructor when ReInitInstance has not run, leaving the connection
    ''' Nothing, so the query methods need ReInitInstance to have run first.
    ''' </summary>
    Private Sub New()

    End Sub

    Private Sub New(ByVal strConnectionString As String)
        FSmartSQLClientConnectionString = strConnectionString

        ' A malformed string throws here, before ReInitInstance replaces FInstance, so the old
        ' instance stays in use.
        FSmartSQLClientConnection = New SqlConnection(SmartSQLClientConnectionString)

        TestConnection()
    End Sub

    Public Shared Function Instance() As SmartSQLClient
        If FInstance Is Nothing Then
            FInstance = New SmartSQLClient()
        End If

        Return FInstance
    End Function

    Public Shared Sub ReInitInstance(ByVal strConnectionString As String)
        Dim oOldInstance As SmartSQLClient = FInstance
        ' The new instance is created and opened before the old connection is disposed, so
        ' FInstance never refers to a disposed connection.
        FInstance = New SmartSQLClient(strConnectionString)
        If oOldInstance IsNot Nothing AndAlso oOldInstance.FSmartSQLClientConnection IsNot Nothing Then
            oOldInstance.FSmartSQLClientConnection.Dispose()
        End If
    End Sub

    Public Shared Sub ReInitInstance()
        ReInitInstance(SmartServerEmbeddedDB.Instance().DatabaseConnectionString)
    End Sub

    Public Function TestConnection() As Boolean
        Dim bRet As Boolean = False

        Try
            ' Closing first lets the test reopen a connection that was left open or broken; a
            ' failed Open returns False instead of throwing.
            SmartSQLClientConnection.Close()
            SmartSQLClientConnection.Open()
            bRet = True
        Catch ex As Exception
            bRet = False
        End Try

        Return bRet
    End Function

    Public Function CheckConnectionIsOpen() As Boolean
        Dim bRet As Boolean = False

        ' Tests a fresh connection to the embedded database's string, not this instance's
        ' connection, and disposes it whether or not Open succeeds.
        Dim sqlObj As New SqlConnection(SmartServerEmbeddedDB.Instance().DatabaseConnectionString)

        Try

            sqlObj.Open()
            bRet = True
        Catch ex As Exception
            bRet = False
        Finally
            sqlObj.Close()
            sqlObj.Dispose()
        End Try

        Return bRet
    End Function

    Public Function ExecuteNonQuery(ByVal SQL As String) As EldeNixErrMsgList
        Dim oRtn As New EldeNixErrMsgList

        Try
            Using sqlCmd As New SqlCommand()
                sqlCmd.Connection = SmartSQLClientConnection
                sqlCmd.CommandText = SQL
                sqlCmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            ' An empty returned list means the statement ran; each failure adds the exception's
            ' full text.
            oRtn.Add(ex.ToString())
        End Try

        Return oRtn
    End Function

    Public Function ExecuteNonQuery(ByVal cmd As SqlCommand) As EldeNixErrMsgList
        Dim oRtn As New EldeNixErrMsgList

        Try
            ' The caller's command is pointed at the shared connection, and the caller keeps
            ' ownership of it; it is not disposed here.
            cmd.Connection = SmartSQLClientConnection
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            oRtn.Add(ex.ToString())
        End Try

        Return oRtn
    End Function

    Public Function ExecuteDataTable(ByVal strSQL As String) As DataTable
        Using ds As New DataSet()
            Using cmd As New SqlCommand()
                cmd.Connection = SmartSQLClientConnection
                ' The timeout is in seconds. Fill opens the connection if it is closed, and only
                ' the first result set is returned; a batch that produces no result set makes
                ' Tables(0) throw.
                cmd.CommandTimeout = 6000
                cmd.CommandText = strSQL
                Using adp As New SqlDataAdapter(cmd)
                    adp.Fill(ds)
                End Using
            End Using
            Return ds.Tables(0)
        End Using
    End Function

    Public Function IsDatabaseExists(ByVal DatabaseName As String) As Boolean
        Using ds As New DataSet()
            Using cmd As New SqlCommand()
                cmd.Connection = SmartSQLClientConnection
                cmd.CommandText = "Select Name From master.dbo.sysdatabases where name = @name"
                ' A Nothing name is sent as an empty string.
                cmd.Parameters.AddWithValue("@name", If(DatabaseName, String.Empty))
                Using adp As New SqlDataAdapter(cmd)
                    adp.Fill(ds)
                End Using
            End Using

            If ds.Tables(0).Rows.Count > 0 Then
                Return True
            Else
                Return False
            End If
        End Using
    End Function
End Class
