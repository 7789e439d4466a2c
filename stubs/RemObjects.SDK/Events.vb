' Stand-in for RemObjects SDK for .NET: server events (event sink interfaces, EventSinkProxy,
' EventSinkManager with a queue per session, MemoryMessageQueueManager) and their delivery to a
' client (EventSinkInvoker, IROEventSinkHandlers, EventReceiver).
Imports System.ComponentModel
Imports System.IO
Imports System.Reflection

''' <summary>Marks an event sink interface.</summary>
Public Interface IROEventSink
End Interface

<AttributeUsage(AttributeTargets.Interface)>
Public Class EventSinkAttribute
  Inherits Attribute
  Public Property Name As String
  Public Property InvokerClass As Type
End Class

Public Interface IROEventSinkHandlers
  ReadOnly Property Count As Integer
  Default ReadOnly Property Item(index As Integer) As Object
End Interface

Public Class EventSinkHandlers
  Inherits List(Of Object)
  Implements IROEventSinkHandlers
  Public ReadOnly Property HandlerCount As Integer Implements IROEventSinkHandlers.Count
    Get
      Return Count
    End Get
  End Property
  Public ReadOnly Property Handler(index As Integer) As Object Implements IROEventSinkHandlers.Item
    Get
      Return Me(index)
    End Get
  End Property
End Class

''' <summary>Base of the client-side invokers that hand a received event to its handlers.</summary>
Public MustInherit Class EventSinkInvoker
  ''' <summary>Calls the invoker's static Invoke_&lt;event&gt; for the event message.</summary>
  Public Shared Sub Dispatch(invokerClass As Type, handlers As IROEventSinkHandlers, message As IMessage)
    Dim m As MethodInfo = invokerClass.GetMethod("Invoke_" & message.MessageName, BindingFlags.Public Or BindingFlags.Static Or BindingFlags.FlattenHierarchy Or BindingFlags.IgnoreCase)
    If m Is Nothing Then Throw New ROException("Unknown event " & message.InterfaceName & "." & message.MessageName)
    Try
      m.Invoke(Nothing, New Object() {handlers, message})
    Catch ex As TargetInvocationException When ex.InnerException IsNot Nothing
      Throw ex.InnerException
    End Try
  End Sub
End Class

''' <summary>
''' Client side: fetches the events queued on the server for this client's session and passes
''' each to the handlers registered for its sink interface.
''' </summary>
Public Class EventReceiver
  Private ReadOnly FChannel As ClientChannel
  Private ReadOnly FMessage As IMessage
  Private ReadOnly FHandlers As New Dictionary(Of Type, EventSinkHandlers)

  Public Sub New(channel As ClientChannel, message As IMessage)
    FChannel = channel
    FMessage = message
  End Sub

  Public Sub RegisterEventHandler(handler As Object, eventSinkType As Type)
    SyncLock FHandlers
      If Not FHandlers.ContainsKey(eventSinkType) Then FHandlers(eventSinkType) = New EventSinkHandlers()
      FHandlers(eventSinkType).Add(handler)
    End SyncLock
  End Sub

  Public Sub UnregisterEventHandler(handler As Object)
    SyncLock FHandlers
      For Each list As EventSinkHandlers In FHandlers.Values
        list.Remove(handler)
      Next
    End SyncLock
  End Sub

  ''' <summary>Fetches and delivers the waiting events; returns how many arrived.</summary>
  Public Function ProcessEvents() As Integer
    ' Events reach the handlers only when a caller invokes ProcessEvents, because this stub has no
    ' timer or thread of its own; the SDK's EventReceiver instead polls the server by itself at
    ' its set interval.
    Dim events As IMessage() = FChannel.FetchEvents(FMessage)
    For Each ev As IMessage In events
      SyncLock FHandlers
        For Each pair As KeyValuePair(Of Type, EventSinkHandlers) In FHandlers
          Dim attr As EventSinkAttribute = CType(Attribute.GetCustomAttribute(pair.Key, GetType(EventSinkAttribute)), EventSinkAttribute)
          If attr IsNot Nothing AndAlso String.Equals(attr.Name, ev.InterfaceName, StringComparison.OrdinalIgnoreCase) AndAlso pair.Value.Count > 0 Then
            EventSinkInvoker.Dispatch(attr.InvokerClass, pair.Value, ev)
          End If
        Next
      End SyncLock
    Next
    Return events.Length
  End Function
End Class

Namespace Server
  ''' <summary>What GetEventSink returns: a proxy implementing the sink interface.</summary>
  Public Interface IEventSink
  End Interface

  <AttributeUsage(AttributeTargets.Class)>
  Public Class EventSinkProxyAttribute
    Inherits Attribute
    Public Property Name As String
    Public Property EventSink As Type
  End Class

  Public Interface IEventTargets
    ''' <summary>The sessions that get the event; Nothing means every subscribed session.</summary>
    ReadOnly Property Sessions As Guid()
  End Interface

  Public Class EventTargets
    Implements IEventTargets
    Public Sub New(sessions As Guid())
      _Sessions = sessions
    End Sub
    Public ReadOnly Property Sessions As Guid() Implements IEventTargets.Sessions
  End Class

  Public Interface IServerEventChannel
    Sub DispatchEvent(message As IMessage, eventSinkType As Type, targets As IEventTargets)
  End Interface

  Public MustInherit Class EventSinkProxy
    Implements IEventSink

    Protected Sub New(message As IMessage, channel As IServerEventChannel, eventTargets As IEventTargets)
      ___Message = message
      ___ServerEventChannel = channel
      ___EventTargets = eventTargets
    End Sub

    Protected ReadOnly Property ___Message As IMessage
    Protected ReadOnly Property ___ServerEventChannel As IServerEventChannel
    Protected ReadOnly Property ___EventTargets As IEventTargets
    Protected MustOverride Function ___GetInterfaceName() As String
    Protected MustOverride Function ___GetEventSinkType() As Type
  End Class

  Public Interface IEventSinkManager
    Property Message As IMessage
    Function GetEventSink(eventSinkType As Type, targetSessions As Guid()) As IEventSink
    Sub SubscribeClient(sessionID As Guid, eventSinkType As Type)
    Sub UnsubscribeClient(sessionID As Guid, eventSinkType As Type)
    Sub RemoveSession(sessionID As Guid)
    Function GetEvents(sessionID As Guid) As Byte()()
  End Interface

  ''' <summary>
  ''' Keeps which session subscribed to which sink and queues the raised events (the message
  ''' bytes) per session until the client fetches them.
  ''' </summary>
  Public Class EventSinkManager
    Inherits Component
    Implements IEventSinkManager, IServerEventChannel

    Public Const MaxQueuedEvents As Integer = 1000
    Private ReadOnly FLock As New Object
    Private ReadOnly FSubscriptions As New Dictionary(Of Guid, HashSet(Of Type))
    Private ReadOnly FQueues As New Dictionary(Of Guid, Queue(Of Byte()))
    Private Shared ReadOnly FProxyTypes As New Dictionary(Of Type, Type)

    Public Sub New()
      MyBase.New()
      ServerDefaults.Offer(Me)
    End Sub

    Public Sub New(container As IContainer)
      Me.New()
      container?.Add(Me)
    End Sub

    ''' <summary>The message format events are written in.</summary>
    Public Property Message As IMessage Implements IEventSinkManager.Message

    Public Function GetEventSink(eventSinkType As Type, targetSessions As Guid()) As IEventSink Implements IEventSinkManager.GetEventSink
      Dim proxyType As Type = FindProxyType(eventSinkType)
      Dim template As IMessage = If(Message, New BinMessage())
      Return CType(Activator.CreateInstance(proxyType, template.Clone(), CType(Me, IServerEventChannel), CType(New EventTargets(targetSessions), IEventTargets)), IEventSink)
    End Function

    Private Shared Function FindProxyType(eventSinkType As Type) As Type
      SyncLock FProxyTypes
        Dim found As Type = Nothing
        If Not FProxyTypes.TryGetValue(eventSinkType, found) Then
          For Each t As Type In ClassFactories.TypeScanner.TypesWith(GetType(EventSinkProxyAttribute))
            Dim attr As EventSinkProxyAttribute = CType(Attribute.GetCustomAttribute(t, GetType(EventSinkProxyAttribute)), EventSinkProxyAttribute)
            If attr.EventSink IsNot Nothing Then FProxyTypes(attr.EventSink) = t
          Next
          If Not FProxyTypes.TryGetValue(eventSinkType, found) Then Throw New ROException("No event sink proxy for " & eventSinkType.Name)
        End If
        Return found
      End SyncLock
    End Function

    Public Sub SubscribeClient(sessionID As Guid, eventSinkType As Type) Implements IEventSinkManager.SubscribeClient
      SyncLock FLock
        If Not FSubscriptions.ContainsKey(sessionID) Then FSubscriptions(sessionID) = New HashSet(Of Type)
        FSubscriptions(sessionID).Add(eventSinkType)
      End SyncLock
    End Sub

    Public Sub UnsubscribeClient(sessionID As Guid, eventSinkType As Type) Implements IEventSinkManager.UnsubscribeClient
      SyncLock FLock
        If FSubscriptions.ContainsKey(sessionID) Then FSubscriptions(sessionID).Remove(eventSinkType)
      End SyncLock
    End Sub

    Public Sub RemoveSession(sessionID As Guid) Implements IEventSinkManager.RemoveSession
      SyncLock FLock
        FSubscriptions.Remove(sessionID)
        FQueues.Remove(sessionID)
      End SyncLock
    End Sub

    Public Function IsSubscribed(sessionID As Guid, eventSinkType As Type) As Boolean
      SyncLock FLock
        Return FSubscriptions.ContainsKey(sessionID) AndAlso FSubscriptions(sessionID).Contains(eventSinkType)
      End SyncLock
    End Function

    ''' <summary>Queues the finished event message for each target session that subscribed to the sink.</summary>
    Public Sub DispatchEvent(message As IMessage, eventSinkType As Type, targets As IEventTargets) Implements IServerEventChannel.DispatchEvent
      Dim bytes As Byte()
      Using ms As New MemoryStream()
        message.WriteToStream(ms)
        bytes = ms.ToArray()
      End Using
      SyncLock FLock
        Dim receivers As IEnumerable(Of Guid) = If(targets?.Sessions, FSubscriptions.Keys.ToArray())
        For Each id As Guid In receivers
          If Not (FSubscriptions.ContainsKey(id) AndAlso FSubscriptions(id).Contains(eventSinkType)) Then Continue For
          If Not FQueues.ContainsKey(id) Then FQueues(id) = New Queue(Of Byte())
          Dim q As Queue(Of Byte()) = FQueues(id)
          If q.Count >= MaxQueuedEvents Then q.Dequeue()
          q.Enqueue(bytes)
        Next
      End SyncLock
    End Sub

    ''' <summary>Takes the events waiting for the session out of its queue.</summary>
    Public Function GetEvents(sessionID As Guid) As Byte()() Implements IEventSinkManager.GetEvents
      SyncLock FLock
        Dim q As Queue(Of Byte()) = Nothing
        If Not FQueues.TryGetValue(sessionID, q) Then Return New Byte()() {}
        Dim result As Byte()() = q.ToArray()
        q.Clear()
        Return result
      End SyncLock
    End Function

    Public Function QueuedEventCount(sessionID As Guid) As Integer
      SyncLock FLock
        Return If(FQueues.ContainsKey(sessionID), FQueues(sessionID).Count, 0)
      End SyncLock
    End Function
  End Class

  ''' <summary>Message queue component; the program creates it but never configures or uses it.</summary>
  Public Class MemoryMessageQueueManager
    Inherits Component
  End Class
End Namespace
