' Stand-in for RemObjects Data Abstract for .NET: connections (the .daConnections file,
' ConnectionManager, Engine, Configuration, IAbstractConnection) and DAException. A connection
' string is "<driver>?<parameters>"; MSSQL.NET opens System.Data.SqlClient, PostgreSQL.NET Npgsql.
Imports System.ComponentModel
Imports System.Data.Common
Imports System.IO
Imports System.Xml

Public Class DAException
  Inherits Exception
  Public Sub New(message As String)
    MyBase.New(message)
  End Sub
  Public Sub New(message As String, inner As Exception)
    MyBase.New(message, inner)
  End Sub
End Class

Namespace Server
  ''' <summary>An open database connection acquired by name, with its transaction.</summary>
  Public Interface IAbstractConnection
    Inherits IDisposable
    ReadOnly Property Name As String
    ''' <summary>The Data Abstract form, "&lt;driver&gt;?&lt;parameters&gt;".</summary>
    ReadOnly Property ConnectionString As String
    ReadOnly Property ConnectionType As String
    ReadOnly Property DatabaseConnection As IDbConnection
    ReadOnly Property InTransaction As Boolean
    ReadOnly Property CurrentTransaction As IDbTransaction
    Function BeginTransaction() As IDbTransaction
    Sub CommitTransaction()
    Sub RollbackTransaction()
    Function NewCommand(commandText As String, commandType As CommandType) As IDbCommand
  End Interface

  Public Class AbstractConnection
    Implements IAbstractConnection

    Private FTransaction As IDbTransaction

    Public Sub New(name As String, connectionString As String, connectionType As String, connection As IDbConnection)
      _Name = name
      _ConnectionString = connectionString
      _ConnectionType = connectionType
      _DatabaseConnection = connection
    End Sub

    Public ReadOnly Property Name As String Implements IAbstractConnection.Name
    Public ReadOnly Property ConnectionString As String Implements IAbstractConnection.ConnectionString
    Public ReadOnly Property ConnectionType As String Implements IAbstractConnection.ConnectionType
    Public ReadOnly Property DatabaseConnection As IDbConnection Implements IAbstractConnection.DatabaseConnection

    Public ReadOnly Property InTransaction As Boolean Implements IAbstractConnection.InTransaction
      Get
        Return FTransaction IsNot Nothing
      End Get
    End Property

    Public ReadOnly Property CurrentTransaction As IDbTransaction Implements IAbstractConnection.CurrentTransaction
      Get
        Return FTransaction
      End Get
    End Property

    Public Function BeginTransaction() As IDbTransaction Implements IAbstractConnection.BeginTransaction
      If FTransaction IsNot Nothing Then Throw New DAException("A transaction is already open on connection " & Name)
      FTransaction = DatabaseConnection.BeginTransaction()
      Return FTransaction
    End Function

    Public Sub CommitTransaction() Implements IAbstractConnection.CommitTransaction
      If FTransaction Is Nothing Then Return
      Try
        FTransaction.Commit()
      Finally
        FTransaction.Dispose()
        FTransaction = Nothing
      End Try
    End Sub

    Public Sub RollbackTransaction() Implements IAbstractConnection.RollbackTransaction
      If FTransaction Is Nothing Then Return
      Try
        FTransaction.Rollback()
      Finally
        FTransaction.Dispose()
        FTransaction = Nothing
      End Try
    End Sub

    ''' <summary>A command on this connection, in its open transaction if there is one.</summary>
    Public Function NewCommand(commandText As String, commandType As CommandType) As IDbCommand Implements IAbstractConnection.NewCommand
      Dim cmd As IDbCommand = DatabaseConnection.CreateCommand()
      cmd.CommandText = commandText
      cmd.CommandType = commandType
      cmd.Transaction = FTransaction
      Return cmd
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
      RollbackTransaction()
      DatabaseConnection.Dispose()
    End Sub
  End Class

  ''' <summary>One Definition of the .daConnections file.</summary>
  Public Class ConnectionDefinition
    Public Property Name As String
    Public Property ConnectionString As String
    Public Property [Default] As Boolean
    Public Property Description As String
    Public Property ConnectionType As String
  End Class

  Public Class ConnectionDefinitionCollection
    Inherits List(Of ConnectionDefinition)

    Public Function FindItem(name As String) As ConnectionDefinition
      Return Me.FirstOrDefault(Function(d) String.Equals(d.Name, name, StringComparison.OrdinalIgnoreCase))
    End Function

    Public Function GetNames() As String()
      Return Me.Select(Function(d) d.Name).ToArray()
    End Function

    ''' <summary>The definition marked Default, else the first one.</summary>
    Public ReadOnly Property DefaultItem As ConnectionDefinition
      Get
        Return If(Me.FirstOrDefault(Function(d) d.Default), Me.FirstOrDefault())
      End Get
    End Property
  End Class

  ''' <summary>Reads the connection definitions and opens connections by name.</summary>
  Public Class ConnectionManager
    Inherits Component

    Public Sub New()
      MyBase.New()
      Engine.Offer(Me)
    End Sub

    ''' <summary>The program that places the manager on its form owns the .daConnections file.</summary>
    <Runtime.CompilerServices.MethodImpl(Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Public Sub New(container As IContainer)
      Me.New()
      FProgram = Reflection.Assembly.GetCallingAssembly()
      container?.Add(Me)
    End Sub

    Private FProgram As Reflection.Assembly

    Public ReadOnly Property ConnectionDefinitions As New ConnectionDefinitionCollection
    Public Property PoolingEnabled As Boolean = True
    Public Property MaxPoolSize As Integer
    Public Property WaitIntervalSeconds As Integer
    Public Property PoolTimeoutSeconds As Integer
    Public ReadOnly Property LoadedFrom As String

    ''' <summary>&lt;program folder&gt;\&lt;program assembly name&gt;.daConnections.</summary>
    Public ReadOnly Property DefaultConnectionsFile As String
      Get
        Dim entry As Reflection.Assembly = If(FProgram, Reflection.Assembly.GetEntryAssembly())
        If entry Is Nothing Then Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, AppDomain.CurrentDomain.FriendlyName & ".daConnections")
        Return Path.Combine(Path.GetDirectoryName(entry.Location), entry.GetName().Name & ".daConnections")
      End Get
    End Property

    Public Sub Load()
      Load(DefaultConnectionsFile)
    End Sub

    ''' <summary>Reads Connections (pool settings) and Connections/Definitions/Definition.</summary>
    Public Sub Load(fileName As String)
      Dim doc As New XmlDocument With {.XmlResolver = Nothing}
      doc.Load(fileName)
      Dim root As XmlElement = doc.DocumentElement
      ConnectionDefinitions.Clear()
      PoolingEnabled = Not String.Equals(Text(root, "PoolingEnabled"), "False", StringComparison.OrdinalIgnoreCase)
      MaxPoolSize = Number(root, "MaxPoolSize")
      WaitIntervalSeconds = Number(root, "WaitIntervalSeconds")
      PoolTimeoutSeconds = Number(root, "PoolTimeoutSeconds")
      For Each node As XmlElement In doc.SelectNodes("//Definitions/Definition")
        ConnectionDefinitions.Add(New ConnectionDefinition With {
          .Name = Text(node, "Name"),
          .ConnectionString = Text(node, "ConnectionString"),
          .Default = String.Equals(Text(node, "Default"), "True", StringComparison.OrdinalIgnoreCase),
          .Description = Text(node, "Description"),
          .ConnectionType = Text(node, "ConnectionType")})
      Next
      _LoadedFrom = fileName
      Engine.Use(Me)
    End Sub

    Private Shared Function Text(parent As XmlElement, name As String) As String
      Dim n As XmlNode = If(parent Is Nothing, Nothing, parent.SelectSingleNode(name))
      Return If(n Is Nothing, Nothing, n.InnerText)
    End Function

    Private Shared Function Number(parent As XmlElement, name As String) As Integer
      Dim value As Integer
      Integer.TryParse(Text(parent, name), value)
      Return value
    End Function

    ''' <summary>Opens a connection for the named definition (the default one for an empty name).</summary>
    Public Function AcquireConnection(connectionName As String, acquireNew As Boolean) As IAbstractConnection
      ' acquireNew is never read and each call opens a new database connection. PoolingEnabled,
      ' MaxPoolSize, WaitIntervalSeconds and PoolTimeoutSeconds are loaded but never used. Data
      ' Abstract differs: its manager hands out pooled connections and applies these settings.
      If ConnectionDefinitions.Count = 0 AndAlso LoadedFrom Is Nothing AndAlso File.Exists(DefaultConnectionsFile) Then Load()
      Dim definition As ConnectionDefinition = If(String.IsNullOrEmpty(connectionName), ConnectionDefinitions.DefaultItem, ConnectionDefinitions.FindItem(connectionName))
      If definition Is Nothing Then Throw New DAException("Connection definition '" & connectionName & "' was not found.")
      Return OpenConnection(definition.Name, definition.ConnectionString)
    End Function

    Public Shared Function OpenConnection(name As String, connectionString As String) As IAbstractConnection
      Dim driver As String = Nothing
      Dim parameters As String = Nothing
      Configuration.SplitConnectionString(connectionString, driver, parameters)
      Dim connection As IDbConnection = Configuration.CreateDbConnection(driver, parameters)
      Try
        connection.Open()
      Catch
        connection.Dispose()
        Throw
      End Try
      Return New AbstractConnection(name, connectionString, driver, connection)
    End Function

    ''' <summary>Closes a connection from AcquireConnection.</summary>
    Public Sub ReleaseConnection(connection As IAbstractConnection)
      ' Releasing disposes the connection and rolls back any open transaction first. Data Abstract
      ' differs: with pooling on, it returns the connection to its pool.
      If connection IsNot Nothing Then connection.Dispose()
    End Sub
  End Class

  ''' <summary>The process-wide connection manager: the one loaded last, else the first one created, else one loaded on demand.</summary>
  Public NotInheritable Class Engine
    Private Shared FConnectionManager As ConnectionManager
    Private Shared ReadOnly FLock As New Object
    Private Sub New()
    End Sub

    Friend Shared Sub Offer(manager As ConnectionManager)
      SyncLock FLock
        If FConnectionManager Is Nothing Then FConnectionManager = manager
      End SyncLock
    End Sub

    ''' <summary>A manager that loaded its definitions serves the services from now on.</summary>
    Friend Shared Sub Use(manager As ConnectionManager)
      SyncLock FLock
        FConnectionManager = manager
      End SyncLock
    End Sub

    Public Shared ReadOnly Property ConnectionManager As ConnectionManager
      Get
        If FConnectionManager Is Nothing Then
          Dim created As New ConnectionManager()
        End If
        Return FConnectionManager
      End Get
    End Property
  End Class

  ''' <summary>The drivers a connection string may name and how their parameters map to ADO.NET.</summary>
  Public NotInheritable Class Configuration
    Private Shared ReadOnly FDrivers As New Dictionary(Of String, Func(Of String, IDbConnection))(StringComparer.OrdinalIgnoreCase)
    Private Sub New()
    End Sub

    Public Shared ReadOnly Property Loaded As Boolean
      Get
        SyncLock FDrivers
          Return FDrivers.Count > 0
        End SyncLock
      End Get
    End Property

    Public Shared ReadOnly Property DriverNames As String()
      Get
        Load()
        SyncLock FDrivers
          Return FDrivers.Keys.ToArray()
        End SyncLock
      End Get
    End Property

    ''' <summary>Registers the drivers: MSSQL.NET (System.Data.SqlClient) and PostgreSQL.NET (Npgsql).</summary>
    Public Shared Sub Load()
      SyncLock FDrivers
        If FDrivers.Count > 0 Then Return
        ' Only these two drivers are registered, so any other driver name in a connection string
        ' fails with DAException, unlike Data Abstract, which provides many more drivers.
        FDrivers("MSSQL.NET") = Function(p) New SqlClient.SqlConnection(ToSqlClient(p))
        FDrivers("PostgreSQL.NET") = Function(p) New Npgsql.NpgsqlConnection(ToNpgsql(p))
      End SyncLock
    End Sub

    ''' <summary>"MSSQL.NET?Server=..." gives driver "MSSQL.NET" and the rest.</summary>
    Public Shared Sub SplitConnectionString(connectionString As String, ByRef driver As String, ByRef parameters As String)
      Dim text As String = If(connectionString, "")
      Dim mark As Integer = text.IndexOf("?"c)
      If mark < 0 Then Throw New DAException("The connection string names no driver (expected '<driver>?<parameters>').")
      driver = text.Substring(0, mark).Trim()
      parameters = text.Substring(mark + 1)
    End Sub

    Public Shared Function CreateDbConnection(driver As String, parameters As String) As IDbConnection
      Load()
      Dim factory As Func(Of String, IDbConnection) = Nothing
      SyncLock FDrivers
        FDrivers.TryGetValue(driver, factory)
      End SyncLock
      If factory Is Nothing Then Throw New DAException("Unknown connection driver '" & driver & "'.")
      Return factory(parameters)
    End Function

    Private Shared Function Pairs(parameters As String) As List(Of KeyValuePair(Of String, String))
      Dim parser As New DbConnectionStringBuilder()
      parser.ConnectionString = parameters
      Dim result As New List(Of KeyValuePair(Of String, String))
      For Each key As String In parser.Keys
        result.Add(New KeyValuePair(Of String, String)(key, Convert.ToString(parser(key))))
      Next
      Return result
    End Function

    Public Shared Function ToSqlClient(parameters As String) As String
      Dim b As New SqlClient.SqlConnectionStringBuilder()
      For Each p As KeyValuePair(Of String, String) In Pairs(parameters)
        Dim value As String = p.Value
        Select Case p.Key.ToLowerInvariant()
          Case "server" : b.DataSource = value
          Case "database" : b.InitialCatalog = value
          Case "userid", "user id", "uid", "user" : b.UserID = value
          Case "password", "pwd" : b.Password = value
          Case "integrated security"
            b.IntegratedSecurity = value.Equals("SSPI", StringComparison.OrdinalIgnoreCase) OrElse value.Equals("True", StringComparison.OrdinalIgnoreCase)
          Case Else
            Try
              b(p.Key) = value
            Catch ex As ArgumentException
              ' A Data Abstract setting SqlClient does not know.
            End Try
        End Select
      Next
      Return b.ConnectionString
    End Function

    Public Shared Function ToNpgsql(parameters As String) As String
      Dim b As New Npgsql.NpgsqlConnectionStringBuilder()
      For Each p As KeyValuePair(Of String, String) In Pairs(parameters)
        Dim value As String = p.Value
        Select Case p.Key.ToLowerInvariant()
          Case "server", "host"
            Dim colon As Integer = value.LastIndexOf(":"c)
            If colon > 0 AndAlso Integer.TryParse(value.Substring(colon + 1), Nothing) Then
              b.Port = Integer.Parse(value.Substring(colon + 1))
              value = value.Substring(0, colon)
            End If
            b.Host = value
          Case "database" : b.Database = value
          Case "userid", "user id", "uid", "user", "username" : b.Username = value
          Case "password", "pwd" : b.Password = value
          Case "integrated security" : b.IntegratedSecurity = value.Equals("SSPI", StringComparison.OrdinalIgnoreCase) OrElse value.Equals("True", StringComparison.OrdinalIgnoreCase)
          Case Else
            Try
              b(p.Key) = value
            Catch ex As ArgumentException
              ' A Data Abstract setting Npgsql does not know.
            Catch ex As KeyNotFoundException
            End Try
        End Select
      Next
      Return b.ConnectionString
    End Function
  End Class
End Namespace
