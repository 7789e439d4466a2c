' Delivers approval-response events from a RemObjects SDK message to every registered
' ISmartIMSApprovalRespondEvents handler. Each method reads a transaction ID and a requestor ID by
' name, then calls the matching handler method on each entry in index order. The two methods
' differ in the string encoding they read from the message, as well as in the handler method they
' call.
Option Strict Off
Option Explicit On

Namespace SmartIMSLibrary
<System.Reflection.Obfuscation(Exclude:=True)> _
Public Class SmartIMSApprovalRespondEvents_EventSinkInvoker
    Inherits RemObjects.SDK.EventSinkInvoker
	
    <System.Reflection.Obfuscation(Exclude:=True)> _
    Public Shared Sub Invoke_OnRespondApproval(___Handlers As RemObjects.SDK.IROEventSinkHandlers, Message As RemObjects.SDK.IMessage)
        Dim param0 As String
        param0 = Message.ReadWideString("aTransactionID")
        Dim param1 As String
        param1 = Message.ReadWideString("aRequestorID")
        Dim i As Integer = 0
        Do While i < ___Handlers.Count
            CType(___Handlers.Item(i), ISmartIMSApprovalRespondEvents).OnRespondApproval(param0, param1)
            i = i + 1
        Loop
    End Sub
	
    <System.Reflection.Obfuscation(Exclude:=True)> _
    Public Shared Sub Invoke_OnRespondApprovalForSupplierCreditLimit(___Handlers As RemObjects.SDK.IROEventSinkHandlers, Message As RemObjects.SDK.IMessage)
        Dim param0 As String
        ' This event's fields are read as ANSI strings, unlike OnRespondApproval, which reads wide
        ' strings. The read must match how the sender wrote these fields, or the message will not
        ' decode as intended.
        param0 = Message.ReadAnsiString("aTransactionID")
        Dim param1 As String
        param1 = Message.ReadAnsiString("aRequestorID")
        Dim i As Integer = 0
        Do While i < ___Handlers.Count
            CType(___Handlers.Item(i), ISmartIMSApprovalRespondEvents).OnRespondApprovalForSupplierCreditLimit(param0, param1)
            i = i + 1
        Loop
    End Sub
End Class
End Namespace
