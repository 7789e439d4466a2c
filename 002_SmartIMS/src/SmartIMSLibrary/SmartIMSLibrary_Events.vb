Imports RemObjects.SDK

Namespace SmartIMSLibrary
#Region " Event sinks "
  ''' <summary>
  ''' Registered under the sink name HTTPChatEvents with HTTPChatEvents_EventSinkInvoker as its
  ''' invoker class; each member is a callback a subscribed client receives.
  ''' </summary>
  <System.Reflection.Obfuscation(Exclude:=True)> _
  <EventSink(Name:="HTTPChatEvents", InvokerClass:=GetType(HTTPChatEvents_EventSinkInvoker))> _
  Public Interface IHTTPChatEvents
  Inherits RemObjects.SDK.IROEventSink

  Sub [OnLogin](ByVal aUserInfo As TUserInfo)
  Sub [OnLogout](ByVal aUserID As System.String)
  ''' <summary>
  ''' Carries the sender's user ID and the text, with a flag telling a private message apart from a
  ''' general one.
  ''' </summary>
  Sub [OnSendMessage](ByVal aSenderUserID As System.String, ByVal aMessage As System.String, ByVal aIsPrivateMessage As System.Boolean)

  End Interface

  ''' <summary>
  ''' Server-wide notices, registered as HTTPChatServerEvents.
  ''' </summary>
  <System.Reflection.Obfuscation(Exclude:=True)> _
  <EventSink(Name:="HTTPChatServerEvents", InvokerClass:=GetType(HTTPChatServerEvents_EventSinkInvoker))> _
  Public Interface IHTTPChatServerEvents
  Inherits RemObjects.SDK.IROEventSink

  ''' <summary>
  ''' Targets one client by ID and gives a reason.
  ''' </summary>
  Sub [OnMandatoryClose](ByVal aClientID As System.String, ByVal aReason As System.String)
  ''' <summary>
  ''' The delay is an Int32 passed together with a reason text.
  ''' </summary>
  Sub [OnSystemShutdown](ByVal aShutdownDelay As System.Int32, ByVal aReason As System.String)

  End Interface

  ''' <summary>
  ''' SmartMultiDBLoginService subscribes a session to this sink and to
  ''' ISmartIMSApprovalRespondEvents on successful login, and unsubscribes both at logout.
  ''' </summary>
  <System.Reflection.Obfuscation(Exclude:=True)> _
  <EventSink(Name:="SmartIMSApprovalEvents", InvokerClass:=GetType(SmartIMSApprovalEvents_EventSinkInvoker))> _
  Public Interface ISmartIMSApprovalEvents
  Inherits RemObjects.SDK.IROEventSink

  ''' <summary>
  ''' Both approval requests carry a transaction ID and the user ID of the approver.
  ''' </summary>
  Sub [OnRequestApproval](ByVal aTransactionID As System.String, ByVal aApproverUserID As System.String)
  Sub [OnRequestApprovalForSupplierCreditLimit](ByVal aTransactionID As System.String, ByVal aApproverUserID As System.String)

  End Interface

  <System.Reflection.Obfuscation(Exclude:=True)> _
  <EventSink(Name:="SmartIMSApprovalRespondEvents", InvokerClass:=GetType(SmartIMSApprovalRespondEvents_EventSinkInvoker))> _
  Public Interface ISmartIMSApprovalRespondEvents
  Inherits RemObjects.SDK.IROEventSink

  ''' <summary>
  ''' Responses mirror the requests but carry the requestor's ID instead of the approver's.
  ''' </summary>
  Sub [OnRespondApproval](ByVal aTransactionID As System.String, ByVal aRequestorID As System.String)
  Sub [OnRespondApprovalForSupplierCreditLimit](ByVal aTransactionID As System.String, ByVal aRequestorID As System.String)

  End Interface
#End Region  'Event sinks
End Namespace
