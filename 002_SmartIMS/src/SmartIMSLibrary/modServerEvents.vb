' Turns incoming event messages into calls on local handler objects. Each shared Invoke_ method
' reads its named parameters from the IMessage, then calls the matching interface method on every
' handler in the list, in index order. The three classes share no state, and nothing needs calling
' in a set order. Each handler must implement the interface that its class casts to.
Imports RemObjects.SDK

Namespace SmartIMSLibrary
' Generated from IHTTPChatServerEvents
<System.Reflection.Obfuscation(Exclude:=True)>
Public Class HTTPChatServerEvents_EventSinkInvoker
	Inherits EventSinkInvoker
	<System.Reflection.Obfuscation(Exclude:=True)>
	Public Shared Sub Invoke_OnMandatoryClose(ByVal ___Handlers As IROEventSinkHandlers, ByVal Message As IMessage)
		' Both strings are read from the message once, before any handler runs, so every handler
		' receives the same values.
		Dim aClientID As String = Message.ReadWideString("aClientID")
		Dim aReason As String = Message.ReadWideString("aReason")
		' When Count is zero the loop body never runs. An exception from one handler ends the
		' loop, so later handlers are not called.
		For i As Integer = 0 to ___Handlers.Count-1
		' DirectCast throws InvalidCastException if a handler in the list does not implement
		' IHTTPChatServerEvents.
		DirectCast(___Handlers.Item(i), IHTTPChatServerEvents).OnMandatoryClose(aClientID, aReason)
		Next
	End Sub
	<System.Reflection.Obfuscation(Exclude:=True)>
	Public Shared Sub Invoke_OnSystemShutdown(ByVal ___Handlers As IROEventSinkHandlers, ByVal Message As IMessage)
		' The delay is read as a 32-bit integer, and the reason as a wide string.
		Dim aShutdownDelay As Integer = Message.ReadInt32("aShutdownDelay")
		Dim aReason As String = Message.ReadWideString("aReason")
		For i As Integer = 0 to ___Handlers.Count-1
		DirectCast(___Handlers.Item(i), IHTTPChatServerEvents).OnSystemShutdown(aShutdownDelay, aReason)
		Next
	End Sub
End Class

' Generated from ISmartIMSApprovalEvents
<System.Reflection.Obfuscation(Exclude:=True)>
Public Class SmartIMSApprovalEvents_EventSinkInvoker
	Inherits EventSinkInvoker
	<System.Reflection.Obfuscation(Exclude:=True)>
	Public Shared Sub Invoke_OnRequestApproval(ByVal ___Handlers As IROEventSinkHandlers, ByVal Message As IMessage)
		' Same pattern: both identifiers are read, then passed unchanged to each handler in list
		' order.
		Dim aTransactionID As String = Message.ReadWideString("aTransactionID")
		Dim aApproverUserID As String = Message.ReadWideString("aApproverUserID")
		For i As Integer = 0 to ___Handlers.Count-1
		DirectCast(___Handlers.Item(i), ISmartIMSApprovalEvents).OnRequestApproval(aTransactionID, aApproverUserID)
		Next
	End Sub
	<System.Reflection.Obfuscation(Exclude:=True)>
	Public Shared Sub Invoke_OnRequestApprovalForSupplierCreditLimit(ByVal ___Handlers As IROEventSinkHandlers, ByVal Message As IMessage)
		Dim aTransactionID As String = Message.ReadWideString("aTransactionID")
		Dim aApproverUserID As String = Message.ReadWideString("aApproverUserID")
		For i As Integer = 0 to ___Handlers.Count-1
		DirectCast(___Handlers.Item(i), ISmartIMSApprovalEvents).OnRequestApprovalForSupplierCreditLimit(aTransactionID, aApproverUserID)
		Next
	End Sub
End Class

' Generated from ISmartIMSApprovalRespondEvents
<System.Reflection.Obfuscation(Exclude:=True)>
Public Class SmartIMSApprovalRespondEvents_EventSinkInvoker
	Inherits EventSinkInvoker
	<System.Reflection.Obfuscation(Exclude:=True)>
	Public Shared Sub Invoke_OnRespondApproval(ByVal ___Handlers As IROEventSinkHandlers, ByVal Message As IMessage)
		Dim aTransactionID As String = Message.ReadWideString("aTransactionID")
		Dim aRequestorID As String = Message.ReadWideString("aRequestorID")
		For i As Integer = 0 to ___Handlers.Count-1
		DirectCast(___Handlers.Item(i), ISmartIMSApprovalRespondEvents).OnRespondApproval(aTransactionID, aRequestorID)
		Next
	End Sub
	<System.Reflection.Obfuscation(Exclude:=True)>
	Public Shared Sub Invoke_OnRespondApprovalForSupplierCreditLimit(ByVal ___Handlers As IROEventSinkHandlers, ByVal Message As IMessage)
		' Unlike every other method here, both values are read with ReadAnsiString rather than
		' ReadWideString.
		Dim aTransactionID As String = Message.ReadAnsiString("aTransactionID")
		Dim aRequestorID As String = Message.ReadAnsiString("aRequestorID")
		For i As Integer = 0 to ___Handlers.Count-1
		DirectCast(___Handlers.Item(i), ISmartIMSApprovalRespondEvents).OnRespondApprovalForSupplierCreditLimit(aTransactionID, aRequestorID)
		Next
	End Sub
End Class

End Namespace
