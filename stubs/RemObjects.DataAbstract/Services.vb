' Stand-in for RemObjects Data Abstract for .NET: DataAbstractService (connection, schema
' commands, transactions, Trigger* hooks and events), the login services (BaseLoginService,
' MultiDbLoginServiceV5, UserInfo) and the invoker and proxy bases.
Imports RemObjects.SDK
Imports RemObjects.SDK.Server

Namespace Server
  Public Interface IDataAbstractService
    Inherits IROService
  End Interface

  Public Class BeforeAcquireConnectionEventArgs
    Inherits EventArgs
    Public Sub New(connectionName As String)
      Me.ConnectionName = connectionName
    End Sub
    Public Property ConnectionName As String
  End Class

  Public Class DeltaChangeErrorEventArgs
    Inherits EventArgs
    Public Sub New(failure As Exception)
      Me.Error = failure
    End Sub
    Public Property [Error] As Exception
    Public Property Handled As Boolean
  End Class

  Public Class DataAbstractServiceUpdateDataEventArgs
    Inherits EventArgs
    Public Sub New(service As DataAbstractService)
      Me.Service = service
    End Sub
    Public ReadOnly Property Service As DataAbstractService
  End Class

  Public Class DataAbstractServiceSQLValidationEventArgs
    Inherits EventArgs
    Public Sub New(service As DataAbstractService, connection As IAbstractConnection, sql As String, parameterNames As String(), parameterValues As Object(), allowed As Boolean)
      _Service = service
      _Connection = connection
      _SQL = sql
      _ParameterNames = parameterNames
      _ParameterValues = parameterValues
      Me.Allowed = allowed
    End Sub
    Public ReadOnly Property Service As DataAbstractService
    Public ReadOnly Property Connection As IAbstractConnection
    Public ReadOnly Property SQL As String
    Public ReadOnly Property ParameterNames As String()
    Public ReadOnly Property ParameterValues As Object()
    ''' <summary>A handler sets False to refuse the statement.</summary>
    Public Property Allowed As Boolean
  End Class

  Public Class DataAbstractServiceGetDataEventArgs
    Inherits EventArgs
    Public Sub New(service As DataAbstractService, tableNames As String(), requestInfo As Object)
      _Service = service
      _TableNames = tableNames
      _RequestInfo = requestInfo
    End Sub
    Public ReadOnly Property Service As DataAbstractService
    Public ReadOnly Property TableNames As String()
    Public ReadOnly Property RequestInfo As Object
  End Class

  Public Class DataAbstractServiceExecuteCommandEventArgs
    Inherits EventArgs
    Public Sub New(service As DataAbstractService, commandName As String, parameters As Object, result As Object)
      _Service = service
      _CommandName = commandName
      _Parameters = parameters
      Me.Result = result
    End Sub
    Public ReadOnly Property Service As DataAbstractService
    Public ReadOnly Property CommandName As String
    Public ReadOnly Property Parameters As Object
    Public Property Result As Object
  End Class

  ''' <summary>
  ''' A service with a database connection. When AcquireConnection is set, activation raises
  ''' BeforeAcquireConnection (which may choose the connection name) and opens that connection;
  ''' deactivation rolls back an open transaction and closes it.
  ''' </summary>
  Public Class DataAbstractService
    Inherits Service
    Implements IDataAbstractService

    ''' <summary>
    ''' In this stub these events fire only when a subclass calls the matching Trigger method,
    ''' because the stub has no GetData, UpdateData or ExecuteCommand of its own; the Data Abstract
    ''' service raises them itself while it serves those remote calls.
    ''' </summary>
    Public Event BeforeAcquireConnection(sender As DataAbstractService, e As BeforeAcquireConnectionEventArgs)
    Public Event ProcessError(sender As Object, e As DeltaChangeErrorEventArgs)
    Public Event BeforeUpdateData(sender As DataAbstractService, e As DataAbstractServiceUpdateDataEventArgs)
    Public Event AfterUpdateData(sender As DataAbstractService, e As DataAbstractServiceUpdateDataEventArgs)
    Public Event UpdateDataError(sender As DataAbstractService, e As DataAbstractServiceUpdateDataEventArgs)
    Public Event ValidateDirectSQLAccess(sender As DataAbstractService, e As DataAbstractServiceSQLValidationEventArgs)
    Public Event BeforeGetData(sender As DataAbstractService, e As DataAbstractServiceGetDataEventArgs)
    Public Event AfterGetData(sender As DataAbstractService, e As DataAbstractServiceGetDataEventArgs)
    Public Event BeforeExecuteCommand(sender As DataAbstractService, e As DataAbstractServiceExecuteCommandEventArgs)
    Public Event AfterExecuteCommand(sender As DataAbstractService, e As DataAbstractServiceExecuteCommandEventArgs)

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(sessionManager As ISessionManager, eventManager As IEventSinkManager)
      MyBase.New(sessionManager, eventManager)
    End Sub

    ''' <summary>
    ''' This stub only stores the Allow flags, RollbackUpdatesOnError and ServiceDataStreamer, and
    ''' nothing reads them here; the Data Abstract service consults them when it serves data,
    ''' update, command and SQL requests.
    ''' </summary>
    Public Property AcquireConnection As Boolean
    Public Property AllowDataAccess As Boolean = True
    Public Property AllowDynamicSelect As Boolean
    Public Property AllowDynamicWhere As Boolean
    Public Property AllowExecuteCommands As Boolean
    Public Property AllowExecuteSQL As Boolean
    Public Property AllowHttpSchemaAccess As Boolean
    Public Property AllowSchemaAccess As Boolean
    Public Property AllowUpdates As Boolean
    ''' <summary>Seconds given to the connection's commands by default.</summary>
    Public Property ConnectionTimeout As Integer
    Public Property RollbackUpdatesOnError As Boolean
    Public Property ServiceDataStreamer As DataStreamer
    Public Property ServiceSchemaName As String
    Public Property Connection As IAbstractConnection

    ''' <summary>The commands of &lt;ServiceSchemaName&gt;.daSchema.</summary>
    Public ReadOnly Property ServiceSchema As ServiceSchema
      Get
        Return Global.RemObjects.DataAbstract.Server.ServiceSchema.ForName(ServiceSchemaName)
      End Get
    End Property

    Public Overrides Sub Activate(clientID As Guid)
      MyBase.Activate(clientID)
      If AcquireConnection AndAlso Connection Is Nothing Then
        Dim e As New BeforeAcquireConnectionEventArgs(Nothing)
        RaiseEvent BeforeAcquireConnection(Me, e)
        Connection = Engine.ConnectionManager.AcquireConnection(e.ConnectionName, True)
      End If
    End Sub

    Public Overrides Sub Deactivate(clientID As Guid)
      ReleaseConnection()
      MyBase.Deactivate(clientID)
    End Sub

    Protected Sub ReleaseConnection()
      If Connection IsNot Nothing Then
        Dim c As IAbstractConnection = Connection
        Connection = Nothing
        Engine.ConnectionManager.ReleaseConnection(c)
      End If
    End Sub

    Protected Overrides Sub Dispose(disposing As Boolean)
      If disposing Then ReleaseConnection()
      MyBase.Dispose(disposing)
    End Sub

    Public Sub BeginTransaction(connection As IAbstractConnection)
      connection.BeginTransaction()
    End Sub

    Public Sub CommitTransaction(connection As IAbstractConnection)
      connection.CommitTransaction()
    End Sub

    Public Sub RollbackTransaction(connection As IAbstractConnection)
      connection.RollbackTransaction()
    End Sub

    ''' <summary>Raises ValidateDirectSQLAccess; a refused statement throws.</summary>
    Protected Sub TriggerValidateDirectSQLAccess(e As DataAbstractServiceSQLValidationEventArgs)
      RaiseEvent ValidateDirectSQLAccess(Me, e)
      If Not e.Allowed Then Throw New DAException("The SQL statement was refused.")
    End Sub

    Protected Sub TriggerBeforeGetData(e As DataAbstractServiceGetDataEventArgs)
      RaiseEvent BeforeGetData(Me, e)
    End Sub

    Protected Sub TriggerAfterGetData(e As DataAbstractServiceGetDataEventArgs)
      RaiseEvent AfterGetData(Me, e)
    End Sub

    Protected Sub TriggerBeforeExecuteCommand(e As DataAbstractServiceExecuteCommandEventArgs)
      RaiseEvent BeforeExecuteCommand(Me, e)
    End Sub

    Protected Sub TriggerAfterExecuteCommand(e As DataAbstractServiceExecuteCommandEventArgs)
      RaiseEvent AfterExecuteCommand(Me, e)
    End Sub

    Protected Sub TriggerBeforeUpdateData(e As DataAbstractServiceUpdateDataEventArgs)
      RaiseEvent BeforeUpdateData(Me, e)
    End Sub

    Protected Sub TriggerAfterUpdateData(e As DataAbstractServiceUpdateDataEventArgs)
      RaiseEvent AfterUpdateData(Me, e)
    End Sub

    Protected Sub TriggerUpdateDataError(e As DataAbstractServiceUpdateDataEventArgs)
      RaiseEvent UpdateDataError(Me, e)
    End Sub

    Protected Sub TriggerProcessError(e As DeltaChangeErrorEventArgs)
      RaiseEvent ProcessError(Me, e)
    End Sub
  End Class

  '------------------------------------------------------------------ login

  ''' <summary>What a login hands back to the client.</summary>
  <Remotable(ActivatorClass:=GetType(UserInfo_Activator))>
  Public Class UserInfo
    Inherits ComplexType
    Public Property UserID As String
    Public Property SessionID As String
    Public Property Privileges As String()

    Public Overrides Sub WriteComplex(serializer As Serializer)
      serializer.WriteUtf8String("UserID", UserID)
      serializer.WriteUtf8String("SessionID", SessionID)
      serializer.Write("Privileges", Privileges, GetType(String()), StreamingFormat.Utf8String)
    End Sub

    Public Overrides Sub ReadComplex(serializer As Serializer)
      UserID = serializer.ReadUtf8String("UserID")
      SessionID = serializer.ReadUtf8String("SessionID")
      Privileges = CType(serializer.Read("Privileges", GetType(String()), StreamingFormat.Utf8String), String())
    End Sub
  End Class

  Public Class UserInfo_Activator
    Implements ITypeActivator
    Public Function CreateInstance() As Object Implements ITypeActivator.CreateInstance
      Return New UserInfo()
    End Function
  End Class

  Public Class MultiDbLoginEventArgs
    Inherits EventArgs
    Public Sub New(userID As String, password As String, connection As String)
      _UserID = userID
      _Password = password
      _Connection = connection
    End Sub
    Public ReadOnly Property UserID As String
    Public ReadOnly Property Password As String
    ''' <summary>The connection name the client chose.</summary>
    Public ReadOnly Property Connection As String
    Public Property LoginSuccessful As Boolean
    Public Property UserInfo As UserInfo
  End Class

  Public Class LogoutEventArgs
    Inherits EventArgs
    Public Sub New(sessionID As Guid)
      _SessionID = sessionID
    End Sub
    Public ReadOnly Property SessionID As Guid
  End Class

  Public Interface IMultiDbLoginServiceV5
    Inherits IDataAbstractService
    Function Login(aUserID As String, aPassword As String, aConnectionName As String, ByRef aUserInfo As UserInfo) As Boolean
    Sub Logout()
    Function GetConnectionNames() As String()
    Function GetDefaultConnectionName() As String
  End Interface

  Public Interface IMultiDbLoginServiceV5_Async
    Inherits IROService_Async
  End Interface

  Public Class BaseLoginService
    Inherits DataAbstractService

    Public Event ExecuteLogout(aSender As BaseLoginService, e As LogoutEventArgs)

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(sessionManager As ISessionManager, eventManager As IEventSinkManager)
      MyBase.New(sessionManager, eventManager)
    End Sub

    ''' <summary>Raises ExecuteLogout, whose handler ends the session.</summary>
    Public Sub Logout()
      RaiseEvent ExecuteLogout(Me, New LogoutEventArgs(SessionID))
    End Sub
  End Class

  ''' <summary>Login to one of several databases: ExecuteLogin decides and fills the UserInfo.</summary>
  Public Class MultiDbLoginServiceV5
    Inherits BaseLoginService
    Implements IMultiDbLoginServiceV5

    Public Event ExecuteLogin(aSender As BaseLoginService, e As MultiDbLoginEventArgs)

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(sessionManager As ISessionManager, eventManager As IEventSinkManager)
      MyBase.New(sessionManager, eventManager)
    End Sub

    Public Function Login(aUserID As String, aPassword As String, aConnectionName As String, ByRef aUserInfo As UserInfo) As Boolean Implements IMultiDbLoginServiceV5.Login
      Dim e As New MultiDbLoginEventArgs(aUserID, aPassword, aConnectionName)
      RaiseEvent ExecuteLogin(Me, e)
      aUserInfo = e.UserInfo
      Return e.LoginSuccessful
    End Function

    Private Sub LogoutCall() Implements IMultiDbLoginServiceV5.Logout
      Logout()
    End Sub

    Private Function ConnectionNames() As String() Implements IMultiDbLoginServiceV5.GetConnectionNames
      Return Engine.ConnectionManager.ConnectionDefinitions.GetNames()
    End Function

    Private Function DefaultConnectionName() As String Implements IMultiDbLoginServiceV5.GetDefaultConnectionName
      Dim d As ConnectionDefinition = Engine.ConnectionManager.ConnectionDefinitions.DefaultItem
      Return If(d Is Nothing, "", d.Name)
    End Function
  End Class

  '------------------------------------------------------------------ invokers and proxy

  ''' <summary>Base of the Data Abstract service invokers (the generated ones add Invoke_ methods).</summary>
  Public Class DataAbstractService_Invoker
  End Class

  Public Class MultiDbLoginServiceV5_Invoker
    Inherits DataAbstractService_Invoker

    Public Shared Sub Invoke_Login(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
      Dim aUserID As String = ___Message.ReadUtf8String("aUserID")
      Dim aPassword As String = ___Message.ReadUtf8String("aPassword")
      Dim aConnectionName As String = ___Message.ReadUtf8String("aConnectionName")
      Dim aUserInfo As UserInfo = Nothing
      Dim result As Boolean = DirectCast(___Instance, IMultiDbLoginServiceV5).Login(aUserID, aPassword, aConnectionName, aUserInfo)
      ___Message.InitializeResponseMessage(___ServerChannelInfo, "DataAbstract", ___Message.InterfaceName, "LoginResponse")
      ___Message.WriteBoolean("Result", result)
      ___Message.Write("aUserInfo", aUserInfo, GetType(UserInfo), StreamingFormat.Default)
      ___Message.FinalizeMessage()
      ___oResponseOptions = ResponseOptions.roDefault
    End Sub

    Public Shared Sub Invoke_Logout(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
      DirectCast(___Instance, IMultiDbLoginServiceV5).Logout()
      ___Message.InitializeResponseMessage(___ServerChannelInfo, "DataAbstract", ___Message.InterfaceName, "LogoutResponse")
      ___Message.FinalizeMessage()
      ___oResponseOptions = ResponseOptions.roDefault
    End Sub

    Public Shared Sub Invoke_GetConnectionNames(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
      Dim result As String() = DirectCast(___Instance, IMultiDbLoginServiceV5).GetConnectionNames()
      ___Message.InitializeResponseMessage(___ServerChannelInfo, "DataAbstract", ___Message.InterfaceName, "GetConnectionNamesResponse")
      ___Message.Write("Result", result, GetType(String()), StreamingFormat.Utf8String)
      ___Message.FinalizeMessage()
      ___oResponseOptions = ResponseOptions.roDefault
    End Sub

    Public Shared Sub Invoke_GetDefaultConnectionName(___Instance As IROService, ___Message As IMessage, ___ServerChannelInfo As IServerChannelInfo, ByRef ___oResponseOptions As ResponseOptions)
      Dim result As String = DirectCast(___Instance, IMultiDbLoginServiceV5).GetDefaultConnectionName()
      ___Message.InitializeResponseMessage(___ServerChannelInfo, "DataAbstract", ___Message.InterfaceName, "GetDefaultConnectionNameResponse")
      ___Message.WriteUtf8String("Result", result)
      ___Message.FinalizeMessage()
      ___oResponseOptions = ResponseOptions.roDefault
    End Sub
  End Class

  ''' <summary>Base of the generated client proxies of Data Abstract services.</summary>
  Public Class DataAbstractService_Proxy
    Inherits Proxy
    Implements IDataAbstractService

    Public Sub New(message As IMessage, clientChannel As IClientChannel)
      MyBase.New(message, clientChannel)
    End Sub
    Public Sub New(message As IMessage, clientChannel As IClientChannel, interfaceName As String)
      MyBase.New(message, clientChannel, interfaceName)
    End Sub
    Public Sub New(remoteService As IRemoteService)
      MyBase.New(remoteService)
    End Sub
    Public Sub New(remoteService As IRemoteService, interfaceName As String)
      MyBase.New(remoteService, interfaceName)
    End Sub
    Public Sub New(uri As Uri)
      MyBase.New(uri)
    End Sub
    Public Sub New(url As String)
      MyBase.New(url)
    End Sub
  End Class
End Namespace
