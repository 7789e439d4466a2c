' Stand-in for RemObjects SDK for .NET: services (IROService, Service, Service attribute, the
' standard class factory, activators), the dispatch of a message to a service's invoker, and
' sessions (ISessionManager, MemorySessionManager).
Imports System.ComponentModel
Imports System.Reflection

Public Interface IROService
End Interface

Public Interface IROService_Async
End Interface

Namespace Server
  Public Interface IServiceActivator
    Function CreateInstance() As IROService
  End Interface

  <AttributeUsage(AttributeTargets.Class, Inherited:=False)>
  Public Class ServiceAttribute
    Inherits Attribute
    Public Property Name As String
    Public Property InvokerClass As Type
    Public Property ActivatorClass As Type
  End Class

  Public Enum ResponseOptions
    roDefault = 0
    roNoResponse = 1
  End Enum

  Public Interface IServerChannelInfo
    ReadOnly Property Channel As Object
    ReadOnly Property ClientAddress As String
  End Interface

  Public Class ServerChannelInfo
    Implements IServerChannelInfo
    Public Sub New(channel As Object, clientAddress As String)
      _Channel = channel
      _ClientAddress = clientAddress
    End Sub
    Public ReadOnly Property Channel As Object Implements IServerChannelInfo.Channel
    Public ReadOnly Property ClientAddress As String Implements IServerChannelInfo.ClientAddress
  End Class

  ''' <summary>
  ''' Process-wide managers. Nothing in the program hands managers to its services, so a service
  ''' without its own uses the first MemorySessionManager / EventSinkManager created.
  ''' </summary>
  Public NotInheritable Class ServerDefaults
    Private Shared ReadOnly FLock As New Object
    Private Shared FSessionManager As ISessionManager
    Private Shared FEventSinkManager As IEventSinkManager
    Private Sub New()
    End Sub

    Friend Shared Sub Offer(manager As ISessionManager)
      SyncLock FLock
        If FSessionManager Is Nothing Then FSessionManager = manager
      End SyncLock
    End Sub

    Friend Shared Sub Offer(manager As IEventSinkManager)
      SyncLock FLock
        If FEventSinkManager Is Nothing Then FEventSinkManager = manager
      End SyncLock
    End Sub

    Public Shared ReadOnly Property SessionManager As ISessionManager
      Get
        If FSessionManager Is Nothing Then
          Dim created As New MemorySessionManager()
        End If
        Return FSessionManager
      End Get
    End Property

    Public Shared ReadOnly Property EventSinkManager As IEventSinkManager
      Get
        If FEventSinkManager Is Nothing Then
          Dim created As New EventSinkManager()
        End If
        Return FEventSinkManager
      End Get
    End Property
  End Class

  ''' <summary>Base of every service: session, event sinks and the activation around a call.</summary>
  Public Class Service
    Inherits Component
    Implements IROService

    Private FSessionManager As ISessionManager
    Private FEventSinkManager As IEventSinkManager
    Private FSessionID As Guid

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(sessionManager As ISessionManager, eventManager As IEventSinkManager)
      MyBase.New()
      FSessionManager = sessionManager
      FEventSinkManager = eventManager
    End Sub

    Public Property RequireSession As Boolean

    Public Property SessionManager As ISessionManager
      Get
        Return If(FSessionManager, ServerDefaults.SessionManager)
      End Get
      Set(value As ISessionManager)
        FSessionManager = value
      End Set
    End Property

    Public Property EventSinkManager As IEventSinkManager
      Get
        Return If(FEventSinkManager, ServerDefaults.EventSinkManager)
      End Get
      Set(value As IEventSinkManager)
        FEventSinkManager = value
      End Set
    End Property

    ''' <summary>The caller's client id; a service used directly gets a new one.</summary>
    Public ReadOnly Property SessionID As Guid
      Get
        If FSessionID = Guid.Empty Then FSessionID = Guid.NewGuid()
        Return FSessionID
      End Get
    End Property

    ''' <summary>The caller's session, created on first use.</summary>
    Public ReadOnly Property Session As ISession
      Get
        Return SessionManager.GetSession(SessionID)
      End Get
    End Property

    Public Sub DestroySession()
      SessionManager.DeleteSession(SessionID)
      EventSinkManager.RemoveSession(SessionID)
    End Sub

    ''' <summary>Called before the invoker runs: takes the caller's id and checks the session.</summary>
    Public Overridable Sub Activate(clientID As Guid)
      FSessionID = clientID
      Dim existing As ISession = SessionManager.GetExistingSession(SessionID, True)
      If RequireSession AndAlso existing Is Nothing Then Throw New SessionNotFoundException(SessionID)
    End Sub

    ''' <summary>Called after the invoker ran, also when it failed.</summary>
    Public Overridable Sub Deactivate(clientID As Guid)
    End Sub

    ''' <summary>A proxy that raises the events of the sink interface for every subscribed session.</summary>
    Public Function GetEventSink(eventSinkType As Type) As IEventSink
      Return EventSinkManager.GetEventSink(eventSinkType, Nothing)
    End Function

    ''' <summary>A proxy that raises the events of the sink interface for one session.</summary>
    Public Function GetEventSink(eventSinkType As Type, targetSessionID As Guid) As IEventSink
      Return EventSinkManager.GetEventSink(eventSinkType, New Guid() {targetSessionID})
    End Function

    Public Sub SubscribeClientEventSink(eventSinkType As Type)
      EventSinkManager.SubscribeClient(SessionID, eventSinkType)
    End Sub

    Public Sub UnsubscribeClientEventSink(eventSinkType As Type)
      EventSinkManager.UnsubscribeClient(SessionID, eventSinkType)
    End Sub
  End Class

  ''' <summary>
  ''' Finds services by the Service attribute of their classes in the loaded assemblies, creates
  ''' them through their activator and runs the invoker's static Invoke_&lt;Method&gt;.
  ''' </summary>
  Public NotInheritable Class ServiceRegistry
    Private Shared ReadOnly FServices As New Dictionary(Of String, Type)(StringComparer.OrdinalIgnoreCase)
    Private Sub New()
    End Sub

    Public Shared Function FindServiceType(serviceName As String) As Type
      SyncLock FServices
        Dim found As Type = Nothing
        If FServices.TryGetValue(serviceName, found) Then Return found
        For Each t As Type In ClassFactories.TypeScanner.TypesWith(GetType(ServiceAttribute))
          Dim attr As ServiceAttribute = CType(Attribute.GetCustomAttribute(t, GetType(ServiceAttribute)), ServiceAttribute)
          FServices(If(String.IsNullOrEmpty(attr.Name), t.Name, attr.Name)) = t
        Next
        FServices.TryGetValue(serviceName, found)
        Return found
      End SyncLock
    End Function

    Public Shared Function CreateInstance(serviceType As Type) As IROService
      Dim attr As ServiceAttribute = CType(Attribute.GetCustomAttribute(serviceType, GetType(ServiceAttribute)), ServiceAttribute)
      If attr IsNot Nothing AndAlso attr.ActivatorClass IsNot Nothing Then
        Return CType(Activator.CreateInstance(attr.ActivatorClass), IServiceActivator).CreateInstance()
      End If
      Return CType(Activator.CreateInstance(serviceType), IROService)
    End Function

    Public Shared Function FindInvokeMethod(invokerClass As Type, messageName As String) As MethodInfo
      For Each m As MethodInfo In invokerClass.GetMethods(BindingFlags.Public Or BindingFlags.Static Or BindingFlags.FlattenHierarchy)
        If String.Equals(m.Name, "Invoke_" & messageName, StringComparison.OrdinalIgnoreCase) AndAlso m.GetParameters().Length = 4 Then Return m
      Next
      Return Nothing
    End Function

    ''' <summary>
    ''' Runs one request and turns the message into the reply. Returns False when the invoker
    ''' asked for no reply. Errors become an exception message.
    ''' </summary>
    Public Shared Function ProcessMessage(message As IMessage, channelInfo As IServerChannelInfo) As Boolean
      Try
        If message.Kind = MessageKind.EventPoll Then
          Dim events As Byte()() = ServerDefaults.EventSinkManager.GetEvents(message.ClientID)
          message.InitializeResponseMessage(channelInfo, "", "", "EventPollResponse")
          message.Write("Events", events, GetType(Byte()()), StreamingFormat.Default)
          message.FinalizeMessage()
          Return True
        End If
        Dim serviceType As Type = FindServiceType(message.InterfaceName)
        If serviceType Is Nothing Then Throw New ROException("Unknown service " & message.InterfaceName)
        Dim attr As ServiceAttribute = CType(Attribute.GetCustomAttribute(serviceType, GetType(ServiceAttribute)), ServiceAttribute)
        Dim invoke As MethodInfo = If(attr.InvokerClass Is Nothing, Nothing, FindInvokeMethod(attr.InvokerClass, message.MessageName))
        If invoke Is Nothing Then Throw New ROException("Unknown method " & message.InterfaceName & "." & message.MessageName)
        Dim instance As IROService = CreateInstance(serviceType)
        Dim service As Service = TryCast(instance, Service)
        Dim clientID As Guid = message.ClientID
        Try
          If service IsNot Nothing Then service.Activate(clientID)
          Dim args As Object() = {instance, message, channelInfo, ResponseOptions.roDefault}
          invoke.Invoke(Nothing, args)
          Return CType(args(3), ResponseOptions) <> ResponseOptions.roNoResponse
        Finally
          Try
            If service IsNot Nothing Then service.Deactivate(clientID)
          Finally
            If TypeOf instance Is IDisposable Then CType(instance, IDisposable).Dispose()
          End Try
        End Try
      Catch ex As Exception
        Dim inner As Exception = ex
        While TypeOf inner Is TargetInvocationException AndAlso inner.InnerException IsNot Nothing
          inner = inner.InnerException
        End While
        message.InitializeExceptionMessage(inner)
        Return True
      End Try
    End Function
  End Class

  Namespace ClassFactories
    ''' <summary>Marks a service created anew for every call (through its activator).</summary>
    <AttributeUsage(AttributeTargets.Class, Inherited:=False)>
    Public Class StandardClassFactoryAttribute
      Inherits Attribute
    End Class

    Friend NotInheritable Class TypeScanner
      Private Sub New()
      End Sub
      ''' <summary>Types carrying the attribute in the loaded assemblies that use this SDK.</summary>
      Public Shared Function TypesWith(attributeType As Type) As List(Of Type)
        Dim result As New List(Of Type)
        Dim sdk As String = GetType(TypeScanner).Assembly.GetName().Name
        For Each asm As Assembly In AppDomain.CurrentDomain.GetAssemblies()
          If asm.IsDynamic Then Continue For
          If asm IsNot GetType(TypeScanner).Assembly AndAlso Not asm.GetReferencedAssemblies().Any(Function(n) n.Name = sdk) Then Continue For
          Dim types As Type()
          Try
            types = asm.GetTypes()
          Catch ex As ReflectionTypeLoadException
            types = ex.Types.Where(Function(t) t IsNot Nothing).ToArray()
          End Try
          For Each t As Type In types
            If Attribute.IsDefined(t, attributeType, False) Then result.Add(t)
          Next
        Next
        Return result
      End Function
    End Class
  End Namespace

  '------------------------------------------------------------------ sessions

  Public Interface ISession
    Default Property Item(name As String) As Object
    ReadOnly Property SessionID As Guid
    ReadOnly Property Names As String()
    ReadOnly Property Created As DateTime
    ReadOnly Property LastAccessed As DateTime
  End Interface

  Public Interface ISessionManager
    Property Timeout As Integer
    Function GetAllSessions() As IList(Of Guid)
    Function GetExistingSession(sessionID As Guid, updateTime As Boolean) As ISession
    Function GetSession(sessionID As Guid) As ISession
    Sub DeleteSession(sessionID As Guid)
  End Interface

  Public Class MemorySession
    Implements ISession
    Private ReadOnly FItems As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

    Public Sub New(sessionID As Guid)
      _SessionID = sessionID
      _Created = DateTime.Now
      Touch()
    End Sub

    Public ReadOnly Property SessionID As Guid Implements ISession.SessionID
    Public ReadOnly Property Created As DateTime Implements ISession.Created
    Public ReadOnly Property LastAccessed As DateTime Implements ISession.LastAccessed

    Friend Sub Touch()
      _LastAccessed = DateTime.Now
    End Sub

    Default Public Property Item(name As String) As Object Implements ISession.Item
      Get
        SyncLock FItems
          Dim value As Object = Nothing
          FItems.TryGetValue(name, value)
          Return value
        End SyncLock
      End Get
      Set(value As Object)
        SyncLock FItems
          FItems(name) = value
        End SyncLock
      End Set
    End Property

    Public ReadOnly Property Names As String() Implements ISession.Names
      Get
        SyncLock FItems
          Return FItems.Keys.ToArray()
        End SyncLock
      End Get
    End Property
  End Class

  Public MustInherit Class SessionManager
    Inherits Component
    Implements ISessionManager

    Protected Sub New()
      MyBase.New()
      ServerDefaults.Offer(Me)
    End Sub

    ''' <summary>Seconds a session lives without a call; 0 or less keeps it forever.</summary>
    Public Property Timeout As Integer = 900 Implements ISessionManager.Timeout
    Public MustOverride Function GetAllSessions() As IList(Of Guid) Implements ISessionManager.GetAllSessions
    Public MustOverride Function GetExistingSession(sessionID As Guid, updateTime As Boolean) As ISession Implements ISessionManager.GetExistingSession
    Public MustOverride Function GetSession(sessionID As Guid) As ISession Implements ISessionManager.GetSession
    Public MustOverride Sub DeleteSession(sessionID As Guid) Implements ISessionManager.DeleteSession
  End Class

  ''' <summary>Sessions in memory; a timer drops those idle longer than Timeout.</summary>
  Public Class MemorySessionManager
    Inherits SessionManager
    Private ReadOnly FSessions As New Dictionary(Of Guid, MemorySession)
    Private ReadOnly FTimer As Threading.Timer

    Public Sub New()
      MyBase.New()
      FTimer = New Threading.Timer(Sub(state) RemoveExpired(), Nothing, 5000, 5000)
    End Sub

    Public Sub New(container As IContainer)
      Me.New()
      container?.Add(Me)
    End Sub

    Private Function Expired(s As MemorySession) As Boolean
      Return Timeout > 0 AndAlso (DateTime.Now - s.LastAccessed).TotalSeconds > Timeout
    End Function

    Public Sub RemoveExpired()
      Dim dropped As New List(Of Guid)
      SyncLock FSessions
        For Each pair As KeyValuePair(Of Guid, MemorySession) In FSessions.ToList()
          If Expired(pair.Value) Then
            FSessions.Remove(pair.Key)
            dropped.Add(pair.Key)
          End If
        Next
      End SyncLock
      For Each id As Guid In dropped
        ServerDefaults.EventSinkManager.RemoveSession(id)
      Next
    End Sub

    Public Overrides Function GetAllSessions() As IList(Of Guid)
      RemoveExpired()
      SyncLock FSessions
        Return New List(Of Guid)(FSessions.Keys)
      End SyncLock
    End Function

    Public Overrides Function GetExistingSession(sessionID As Guid, updateTime As Boolean) As ISession
      SyncLock FSessions
        Dim s As MemorySession = Nothing
        If Not FSessions.TryGetValue(sessionID, s) Then Return Nothing
        If Expired(s) Then
          FSessions.Remove(sessionID)
          Return Nothing
        End If
        If updateTime Then s.Touch()
        Return s
      End SyncLock
    End Function

    Public Overrides Function GetSession(sessionID As Guid) As ISession
      SyncLock FSessions
        Dim s As ISession = GetExistingSession(sessionID, True)
        If s Is Nothing Then
          Dim created As New MemorySession(sessionID)
          FSessions(sessionID) = created
          s = created
        End If
        Return s
      End SyncLock
    End Function

    Public Overrides Sub DeleteSession(sessionID As Guid)
      SyncLock FSessions
        FSessions.Remove(sessionID)
      End SyncLock
    End Sub

    Protected Overrides Sub Dispose(disposing As Boolean)
      If disposing Then FTimer.Dispose()
      MyBase.Dispose(disposing)
    End Sub
  End Class
End Namespace
