' Stands in for SQL Server Management Objects, Microsoft.SqlServer.Management.Common: the
' ServerConnection that the backup, restore and new-database screens and the service's BackupDatabase
' give to a Smo.Server, and the message event arguments. It holds a System.Data.SqlClient connection
' built from the instance, login and password (or the connection handed in) and runs the T-SQL that
' the Smo stand-in builds on it.
Imports System.Data
Imports System.Data.SqlClient

Namespace Common

    Public Class ServerConnection

        Private FConnection As SqlConnection

        Public Property ServerInstance As String = "(local)"
        ''' <summary>True: Windows (integrated) login; False: the SQL login in Login/Password.</summary>
        Public Property LoginSecure As Boolean = True
        Public Property Login As String = String.Empty
        Public Property Password As String = String.Empty
        ''' <summary>Seconds a statement may run (0 = no limit).</summary>
        Public Property StatementTimeout As Integer = 600

        Public Sub New()
        End Sub

        Public Sub New(serverInstance As String)
            Me.New()
            Me.ServerInstance = serverInstance
        End Sub

        Public Sub New(serverInstance As String, userName As String, password As String)
            Me.New(serverInstance)
            LoginSecure = False
            Login = userName
            Me.Password = password
        End Sub

        ''' <summary>Works on the caller's connection; it is opened if closed and left open.</summary>
        Public Sub New(sqlConnection As SqlConnection)
            FConnection = sqlConnection
            Dim builder As New SqlConnectionStringBuilder(sqlConnection.ConnectionString)
            ServerInstance = builder.DataSource
            LoginSecure = builder.IntegratedSecurity
            Login = builder.UserID
            Password = builder.Password
        End Sub

        ''' <summary>The SqlClient connection the statements run on, opened on first use.</summary>
        Public ReadOnly Property SqlConnectionObject As SqlConnection
            Get
                If FConnection Is Nothing Then
                    Dim builder As New SqlConnectionStringBuilder()
                    builder.DataSource = ServerInstance
                    builder.InitialCatalog = "master"
                    builder.IntegratedSecurity = LoginSecure
                    If Not LoginSecure Then
                        builder.UserID = Login
                        builder.Password = Password
                    End If
                    FConnection = New SqlConnection(builder.ConnectionString)
                End If
                If FConnection.State <> ConnectionState.Open Then FConnection.Open()
                Return FConnection
            End Get
        End Property

        ''' <summary>Makes a command on the connection with StatementTimeout applied.</summary>
        Public Function CreateCommand(sql As String) As SqlCommand
            Dim command As SqlCommand = SqlConnectionObject.CreateCommand()
            command.CommandText = sql
            command.CommandTimeout = StatementTimeout
            Return command
        End Function

    End Class

    ''' <summary>A message the server sent while a statement ran (for example "10 percent processed.").</summary>
    Public Class ServerMessageEventArgs
        Inherits EventArgs

        Public Sub New(message As String)
            Me.Message = message
        End Sub

        Public ReadOnly Property Message As String
    End Class

    Public Delegate Sub ServerMessageEventHandler(sender As Object, e As ServerMessageEventArgs)

End Namespace
