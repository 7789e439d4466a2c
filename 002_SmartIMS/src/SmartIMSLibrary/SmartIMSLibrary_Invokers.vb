' Server-side dispatch and event plumbing for a RemObjects SDK service library. Activators build a
' new service object whenever a client requests one. Invokers take a request message, read its
' parameters by name, call the matching service interface method and turn the same message into
' the reply. Each invoker follows a fixed order: read parameters, call the service,
' InitializeResponseMessage, write results, FinalizeMessage, then set the response options. Event
' sink proxies push server events to clients through one message, event channel and target set
' given to their constructor. Every event method reuses that message: initialize it, write fields,
' finalize, dispatch.
Imports System.Reflection
Imports RemObjects.SDK.Server
Imports RemObjects.DataAbstract
Imports RemObjects.DataAbstract.Server
Imports RemObjects.SDK
Imports SmartIMS.SmartIMSLibrary
Imports System.Data.SqlClient

Namespace SmartIMSLibrary
#Region "Skeleton"


''' <summary>
''' Activator class. Instantiates a SmartIMSService implementation object when a client requests it.
''' </summary>
<System.Reflection.ObfuscationAttribute(Exclude := True, ApplyToMembers := False)> _
Public Class SmartIMSService_Activator
        Implements IServiceActivator
        ''' <summary>
        ''' Returns a new SmartIMSService on each call, so every activation through this activator
        ''' gets its own instance rather than a shared one.
        ''' </summary>
        Public Function CreateInstance() As IROService Implements IServiceActivator.CreateInstance
                Return New SmartIMSService()
        End Function
End Class


<System.Reflection.ObfuscationAttribute(Exclude := True)> _
Public Class SmartMultiDBLoginService_Invoker
        Inherits RemObjects.DataAbstract.Server.MultiDbLoginServiceV5_Invoker

        ''' <summary>
        ''' Adds GetConnectionString on top of whatever the inherited multi-database login invoker
        ''' already handles. The signature matches the other invokers so the server can call it
        ''' uniformly.
        ''' </summary>
        Public Shared Sub Invoke_GetConnectionString(___Instance As RemObjects.SDK.IROService, ___Message As RemObjects.SDK.IMessage, ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
                ' Parameters are looked up by name, so "aConnectionName" must match the name the
                ' client wrote. This parameter is read as a UTF-8 string.
                Dim aConnectionName As [String] = ___Message.ReadUtf8String("aConnectionName")
                ' The activated instance must implement ISmartMultiDBLoginService. Otherwise
                ' DirectCast throws InvalidCastException before any response is written.
                Dim Result As [String] = DirectCast(___Instance, ISmartMultiDBLoginService).GetConnectionString(aConnectionName)
                ' Reuses the request message object as the response. The library, service and
                ' response names label the reply and must match the client's interface definition.
                ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartMultiDBLoginService", "GetConnectionStringResponse")
                ' The result is written as an ANSI string, not UTF-8 like the incoming parameter,
                ' so the client must read it with the matching ANSI reader.
                ___Message.WriteAnsiString("Result", Result)
                ___Message.FinalizeMessage()
                ' roDefault sends the built response back. The chat service's one-way calls use
                ' roNoResponse instead.
                ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
        End Sub
End Class

''' <summary>
''' Activator class. Instantiates a SmartMultiDBLoginService implementation object when a client requests it.
''' </summary>
<System.Reflection.ObfuscationAttribute(Exclude := True, ApplyToMembers := False)> _
Public Class SmartMultiDBLoginService_Activator
        Implements IServiceActivator
        Public Function CreateInstance() As IROService Implements IServiceActivator.CreateInstance
                Return New SmartMultiDBLoginService()
        End Function
End Class


<System.Reflection.ObfuscationAttribute(Exclude := True)> _
Public Class SmartIMSChatService_Invoker


        ''' <summary>
        ''' Reads the user ID as a wide string and passes it to the chat service's Login. The
        ''' service's string result goes back as a wide string under "Result".
        ''' </summary>
        Public Shared Sub Invoke_Login(___Instance As RemObjects.SDK.IROService, ___Message As RemObjects.SDK.IMessage, ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
                Dim aUserID As [String] = ___Message.ReadWideString("aUserID")
                Dim Result As [String] = DirectCast(___Instance, ISmartIMSChatService).Login(aUserID)
                ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSChatService", "LoginResponse")
                ___Message.WriteWideString("Result", Result)
                ___Message.FinalizeMessage()
                ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
        End Sub
        ''' <summary>
        ''' Logout takes no parameters, so nothing is read from the message before the service call.
        ''' </summary>
        Public Shared Sub Invoke_Logout(___Instance As RemObjects.SDK.IROService, ___Message As RemObjects.SDK.IMessage, ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
                DirectCast(___Instance, ISmartIMSChatService).Logout()
                ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSChatService", "LogoutResponse")
                ___Message.FinalizeMessage()
                ' roNoResponse keeps the server from returning the reply, which suits a call with
                ' no result. The response is still initialized and finalized first, the same as in
                ' the other invokers.
                ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roNoResponse
        End Sub
        ''' <summary>
        ''' Reads the message text, then the destination, and passes them to SendMessage in that
        ''' order. The call is handled one-way like Logout.
        ''' </summary>
        Public Shared Sub Invoke_SendMessage(___Instance As RemObjects.SDK.IROService, ___Message As RemObjects.SDK.IMessage, ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
                Dim aMessageText As [String] = ___Message.ReadWideString("aMessageText")
                Dim aDestination As [String] = ___Message.ReadWideString("aDestination")
                DirectCast(___Instance, ISmartIMSChatService).SendMessage(aMessageText, aDestination)
                ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSChatService", "SendMessageResponse")
                ___Message.FinalizeMessage()
                ' Same one-way handling as Logout: the reply is built but not sent.
                ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roNoResponse
        End Sub
        Public Shared Sub Invoke_GetLoggedUsers(___Instance As RemObjects.SDK.IROService, ___Message As RemObjects.SDK.IMessage, ___ServerChannelInfo As RemObjects.SDK.Server.IServerChannelInfo, ByRef ___oResponseOptions As RemObjects.SDK.Server.ResponseOptions)
                ' The disposer, sized for one object, holds the returned array. This lets the
                ' Finally block release it once it has been written, or if anything throws after
                ' it was added.
                Dim ___disposer As New RemObjects.SDK.ObjectDisposer(1)
                Try

                        ' GetLoggedUsers returns an array of the complex type TUserInfo, which
                        ' needs disposal after streaming, unlike the plain string results of the
                        ' other calls.
                        Dim Result As TUserInfo() = DirectCast(___Instance, ISmartIMSChatService).GetLoggedUsers()
                        ' Registered before the message is built, so the array is released whether
                        ' serialization succeeds or fails. If GetLoggedUsers itself throws, the
                        ' disposer is empty when disposed.
                        ___disposer.Add(Result)
                        ___Message.InitializeResponseMessage(___ServerChannelInfo, "SmartIMSLibrary", "SmartIMSChatService", "GetLoggedUsersResponse")
                        ' The array goes through the generic Write with its array type given
                        ' explicitly, so the serializer knows to stream each TUserInfo element.
                        ___Message.Write("Result", Result, GetType(TUserInfo()), RemObjects.SDK.StreamingFormat.Default)
                        ___Message.FinalizeMessage()
                        ___oResponseOptions = RemObjects.SDK.Server.ResponseOptions.roDefault
                Finally
                        ___disposer.Dispose()
                End Try
        End Sub
End Class

''' <summary>
''' Activator class. Instantiates a SmartIMSChatService implementation object when a client requests it.
''' </summary>
<System.Reflection.ObfuscationAttribute(Exclude := True, ApplyToMembers := False)> _
Public Class SmartIMSChatService_Activator
        Implements IServiceActivator
        ''' <summary>
        ''' Returns a new SmartIMSChatService on each call, so each activation gets its own chat
        ''' service object.
        ''' </summary>
        Public Function CreateInstance() As IROService Implements IServiceActivator.CreateInstance
                Return New SmartIMSChatService()
        End Function
End Class

''' <summary>
''' Used to send events to the Client from the Server.
''' </summary>

<EventSinkProxyAttribute(Name := "HTTPChatEvents", EventSink := GetType(IHTTPChatEvents))> _
Public Class HTTPChatEvents_EventSinkProxy
        Inherits EventSinkProxy
        Implements IHTTPChatEvents

        ''' <summary>
        ''' Hands the message, event channel and targets to the base class. Every event method below
        ''' writes into that single message, so one event is built and dispatched at a time per
        ''' proxy.
        ''' </summary>
        Public Sub New(message As IMessage, channel As IServerEventChannel, eventTargets As IEventTargets)
                MyBase.New(message, channel, eventTargets)
        End Sub

        ''' <summary>
        ''' This name goes into each event message and must match the interface name clients
        ''' subscribe to.
        ''' </summary>
        Protected Overrides Function ___GetInterfaceName() As String
                Return "HTTPChatEvents"
        End Function

        ''' <summary>
        ''' Passed to DispatchEvent with the targets to identify the event sink interface the
        ''' message belongs to.
        ''' </summary>
        Protected Overrides Function ___GetEventSinkType() As Type
                Return GetType(IHTTPChatEvents)
        End Function

        ''' <summary>
        ''' Streams the whole TUserInfo through the generic Write with its type, then dispatches to
        ''' the targets held by the proxy.
        ''' </summary>
        Public Overridable Sub OnLogin(aUserInfo As TUserInfo) Implements IHTTPChatEvents.OnLogin
                MyBase.___Message.InitializeEventMessage(MyBase.___ServerEventChannel, ___GetInterfaceName(), "OnLogin")
                MyBase.___Message.Write("aUserInfo", aUserInfo, GetType(TUserInfo), RemObjects.SDK.StreamingFormat.Default)
                MyBase.___Message.FinalizeMessage()
                MyBase.___ServerEventChannel.DispatchEvent(MyBase.___Message, ___GetEventSinkType(), MyBase.___EventTargets)
        End Sub
        ''' <summary>
        ''' Sends only the ID of the user who left as a wide string, while OnLogin sends a full
        ''' TUserInfo.
        ''' </summary>
        Public Overridable Sub OnLogout(aUserID As [String]) Implements IHTTPChatEvents.OnLogout
                MyBase.___Message.InitializeEventMessage(MyBase.___ServerEventChannel, ___GetInterfaceName(), "OnLogout")
                MyBase.___Message.WriteWideString("aUserID", aUserID)
                MyBase.___Message.FinalizeMessage()
                MyBase.___ServerEventChannel.DispatchEvent(MyBase.___Message, ___GetEventSinkType(), MyBase.___EventTargets)
        End Sub
        ''' <summary>
        ''' Writes the sender, the text and the private flag in that order. The client reads these
        ''' fields by name under the OnSendMessage event.
        ''' </summary>
        Public Overridable Sub OnSendMessage(aSenderUserID As [String], aMessage As [String], aIsPrivateMessage As [Boolean]) Implements IHTTPChatEvents.OnSendMessage
                MyBase.___Message.InitializeEventMessage(MyBase.___ServerEventChannel, ___GetInterfaceName(), "OnSendMessage")
                MyBase.___Message.WriteWideString("aSenderUserID", aSenderUserID)
                MyBase.___Message.WriteWideString("aMessage", aMessage)
                MyBase.___Message.WriteBoolean("aIsPrivateMessage", aIsPrivateMessage)
                MyBase.___Message.FinalizeMessage()
                MyBase.___ServerEventChannel.DispatchEvent(MyBase.___Message, ___GetEventSinkType(), MyBase.___EventTargets)
        End Sub
End Class

''' <summary>
''' Used to send events to the Client from the Server.
''' </summary>

<EventSinkProxyAttribute(Name := "HTTPChatServerEvents", EventSink := GetType(IHTTPChatServerEvents))> _
Public Class HTTPChatServerEvents_EventSinkProxy
        Inherits EventSinkProxy
        Implements IHTTPChatServerEvents

        ''' <summary>
        ''' Same construction as the chat event proxy. The message, channel and targets are kept by
        ''' the base class and reused by both event methods.
        ''' </summary>
        Public Sub New(message As IMessage, channel As IServerEventChannel, eventTargets As IEventTargets)
                MyBase.New(message, channel, eventTargets)
        End Sub

        ''' <summary>
        ''' Must match the event interface name that clients register for, or they will not
        ''' recognize these events.
        ''' </summary>
        Protected Overrides Function ___GetInterfaceName() As String
                Return "HTTPChatServerEvents"
        End Function

        Protected Overrides Function ___GetEventSinkType() As Type
                Return GetType(IHTTPChatServerEvents)
        End Function

        ''' <summary>
        ''' Writes the client ID and the reason as wide strings, then dispatches them to the proxy's
        ''' targets.
        ''' </summary>
        Public Overridable Sub OnMandatoryClose(aClientID As [String], aReason As [String]) Implements IHTTPChatServerEvents.OnMandatoryClose
                MyBase.___Message.InitializeEventMessage(MyBase.___ServerEventChannel, ___GetInterfaceName(), "OnMandatoryClose")
                MyBase.___Message.WriteWideString("aClientID", aClientID)
                MyBase.___Message.WriteWideString("aReason", aReason)
                MyBase.___Message.FinalizeMessage()
                MyBase.___ServerEventChannel.DispatchEvent(MyBase.___Message, ___GetEventSinkType(), MyBase.___EventTargets)
        End Sub
        ''' <summary>
        ''' The delay is written with WriteInt32, so clients receive a 32-bit integer followed by
        ''' the reason string.
        ''' </summary>
        Public Overridable Sub OnSystemShutdown(aShutdownDelay As [Int32], aReason As [String]) Implements IHTTPChatServerEvents.OnSystemShutdown
                MyBase.___Message.InitializeEventMessage(MyBase.___ServerEventChannel, ___GetInterfaceName(), "OnSystemShutdown")
                MyBase.___Message.WriteInt32("aShutdownDelay", aShutdownDelay)
                MyBase.___Message.WriteWideString("aReason", aReason)
                MyBase.___Message.FinalizeMessage()
                MyBase.___ServerEventChannel.DispatchEvent(MyBase.___Message, ___GetEventSinkType(), MyBase.___EventTargets)
        End Sub
End Class


''' <summary>
''' Used to send events to the Client from the Server.
''' </summary>

<EventSinkProxyAttribute(Name := "SmartIMSApprovalEvents", EventSink := GetType(ISmartIMSApprovalEvents))> _
Public Class SmartIMSApprovalEvents_EventSinkProxy
        Inherits EventSinkProxy
        Implements ISmartIMSApprovalEvents

        ''' <summary>
        ''' The message, channel and targets passed here are shared by both approval-request events.
        ''' </summary>
        Public Sub New(message As IMessage, channel As IServerEventChannel, eventTargets As IEventTargets)
                MyBase.New(message, channel, eventTargets)
        End Sub

        ''' <summary>
        ''' Clients must subscribe under this exact name to receive approval requests.
        ''' </summary>
        Protected Overrides Function ___GetInterfaceName() As String
                Return "SmartIMSApprovalEvents"
        End Function

        Protected Overrides Function ___GetEventSinkType() As Type
                Return GetType(ISmartIMSApprovalEvents)
        End Function

        ''' <summary>
        ''' Sends the transaction ID and the approver's user ID as wide strings to the targets held
        ''' by the proxy.
        ''' </summary>
        Public Overridable Sub OnRequestApproval(aTransactionID As [String], aApproverUserID As [String]) Implements ISmartIMSApprovalEvents.OnRequestApproval
                MyBase.___Message.InitializeEventMessage(MyBase.___ServerEventChannel, ___GetInterfaceName(), "OnRequestApproval")
                MyBase.___Message.WriteWideString("aTransactionID", aTransactionID)
                MyBase.___Message.WriteWideString("aApproverUserID", aApproverUserID)
                MyBase.___Message.FinalizeMessage()
                MyBase.___ServerEventChannel.DispatchEvent(MyBase.___Message, ___GetEventSinkType(), MyBase.___EventTargets)
        End Sub
        ''' <summary>
        ''' Same field layout as OnRequestApproval but under a separate event name, so clients can
        ''' tell supplier credit limit requests apart from ordinary approval requests.
        ''' </summary>
        Public Overridable Sub OnRequestApprovalForSupplierCreditLimit(aTransactionID As [String], aApproverUserID As [String]) Implements ISmartIMSApprovalEvents.OnRequestApprovalForSupplierCreditLimit
                MyBase.___Message.InitializeEventMessage(MyBase.___ServerEventChannel, ___GetInterfaceName(), "OnRequestApprovalForSupplierCreditLimit")
                MyBase.___Message.WriteWideString("aTransactionID", aTransactionID)
                MyBase.___Message.WriteWideString("aApproverUserID", aApproverUserID)
                MyBase.___Message.FinalizeMessage()
                MyBase.___ServerEventChannel.DispatchEvent(MyBase.___Message, ___GetEventSinkType(), MyBase.___EventTargets)
        End Sub
End Class


''' <summary>
''' Used to send events to the Client from the Server.
''' </summary>

<EventSinkProxyAttribute(Name := "SmartIMSApprovalRespondEvents", EventSink := GetType(ISmartIMSApprovalRespondEvents))> _
Public Class SmartIMSApprovalRespondEvents_EventSinkProxy
        Inherits EventSinkProxy
        Implements ISmartIMSApprovalRespondEvents

        ''' <summary>
        ''' The message, channel and targets passed here are shared by both approval-response
        ''' events.
        ''' </summary>
        Public Sub New(message As IMessage, channel As IServerEventChannel, eventTargets As IEventTargets)
                MyBase.New(message, channel, eventTargets)
        End Sub

        ''' <summary>
        ''' Clients must subscribe under this exact name to receive approval responses.
        ''' </summary>
        Protected Overrides Function ___GetInterfaceName() As String
                Return "SmartIMSApprovalRespondEvents"
        End Function

        Protected Overrides Function ___GetEventSinkType() As Type
                Return GetType(ISmartIMSApprovalRespondEvents)
        End Function

        ''' <summary>
        ''' Sends the transaction ID and the requestor's ID as wide strings so the original
        ''' requestor can be told the approval was answered.
        ''' </summary>
        Public Overridable Sub OnRespondApproval(aTransactionID As [String], aRequestorID As [String]) Implements ISmartIMSApprovalRespondEvents.OnRespondApproval
                MyBase.___Message.InitializeEventMessage(MyBase.___ServerEventChannel, ___GetInterfaceName(), "OnRespondApproval")
                MyBase.___Message.WriteWideString("aTransactionID", aTransactionID)
                MyBase.___Message.WriteWideString("aRequestorID", aRequestorID)
                MyBase.___Message.FinalizeMessage()
                MyBase.___ServerEventChannel.DispatchEvent(MyBase.___Message, ___GetEventSinkType(), MyBase.___EventTargets)
        End Sub
        ''' <summary>
        ''' Unlike OnRespondApproval, both fields are written as ANSI strings, so a client handling
        ''' this event must read them with the ANSI reader.
        ''' </summary>
        Public Overridable Sub OnRespondApprovalForSupplierCreditLimit(aTransactionID As [String], aRequestorID As [String]) Implements ISmartIMSApprovalRespondEvents.OnRespondApprovalForSupplierCreditLimit
                MyBase.___Message.InitializeEventMessage(MyBase.___ServerEventChannel, ___GetInterfaceName(), "OnRespondApprovalForSupplierCreditLimit")
                MyBase.___Message.WriteAnsiString("aTransactionID", aTransactionID)
                MyBase.___Message.WriteAnsiString("aRequestorID", aRequestorID)
                MyBase.___Message.FinalizeMessage()
                MyBase.___ServerEventChannel.DispatchEvent(MyBase.___Message, ___GetEventSinkType(), MyBase.___EventTargets)
        End Sub
End Class
#End Region
End Namespace
