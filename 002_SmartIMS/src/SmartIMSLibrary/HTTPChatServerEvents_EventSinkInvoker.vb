' Takes chat-server events pushed through the RemObjects SDK and hands each one to every
' registered handler. Each Invoke_ method reads its named fields from the incoming message, in a
' fixed order, before any handler runs. It then walks the handler list by index, casts each entry
' to IHTTPChatServerEvents and calls the matching event method with the same values.
Option Strict Off
Option Explicit On

Namespace SmartIMSLibrary
<System.Reflection.Obfuscation(Exclude:=True)> _
Public Class HTTPChatServerEvents_EventSinkInvoker
    Inherits RemObjects.SDK.EventSinkInvoker
	
    <System.Reflection.Obfuscation(Exclude:=True)> _
    Public Shared Sub Invoke_OnMandatoryClose(___Handlers As RemObjects.SDK.IROEventSinkHandlers, Message As RemObjects.SDK.IMessage)
        Dim param0 As String
        param0 = Message.ReadWideString("aClientID")
        Dim param1 As String
        param1 = Message.ReadWideString("aReason")
        Dim i As Integer = 0
        Do While i < ___Handlers.Count
            CType(___Handlers.Item(i), IHTTPChatServerEvents).OnMandatoryClose(param0, param1)
            i = i + 1
        Loop
    End Sub
	
    <System.Reflection.Obfuscation(Exclude:=True)> _
    Public Shared Sub Invoke_OnSystemShutdown(___Handlers As RemObjects.SDK.IROEventSinkHandlers, Message As RemObjects.SDK.IMessage)
        Dim param0 As Integer
        ' The shutdown delay is read as a 32-bit integer, while the reason is read as a wide
        ' string. A handler entry that is not IHTTPChatServerEvents makes CType throw, so no later
        ' handlers get the event.
        param0 = Message.ReadInt32("aShutdownDelay")
        Dim param1 As String
        param1 = Message.ReadWideString("aReason")
        Dim i As Integer = 0
        Do While i < ___Handlers.Count
            CType(___Handlers.Item(i), IHTTPChatServerEvents).OnSystemShutdown(param0, param1)
            i = i + 1
        Loop
    End Sub
End Class
End Namespace
