' Delivers approval-request events from a RemObjects SDK message to every registered
' ISmartIMSApprovalEvents handler. Both methods read the same two wide-string fields, the
' transaction ID first and then the approver user ID. Each then calls one handler method per list
' entry, in index order. The only difference between the two methods is which handler method they
' call.
Option Strict Off
Option Explicit On

Namespace SmartIMSLibrary
<System.Reflection.Obfuscation(Exclude:=True)> _
Public Class SmartIMSApprovalEvents_EventSinkInvoker
    Inherits RemObjects.SDK.EventSinkInvoker
	
    <System.Reflection.Obfuscation(Exclude:=True)> _
    Public Shared Sub Invoke_OnRequestApproval(___Handlers As RemObjects.SDK.IROEventSinkHandlers, Message As RemObjects.SDK.IMessage)
        Dim param0 As String
        param0 = Message.ReadWideString("aTransactionID")
        Dim param1 As String
        param1 = Message.ReadWideString("aApproverUserID")
        Dim i As Integer = 0
        ' When no handlers are registered, the fields are still read but no handler is called. A
        ' handler that throws stops delivery to the entries after it.
        Do While i < ___Handlers.Count
            CType(___Handlers.Item(i), ISmartIMSApprovalEvents).OnRequestApproval(param0, param1)
            i = i + 1
        Loop
    End Sub
	
    <System.Reflection.Obfuscation(Exclude:=True)> _
    Public Shared Sub Invoke_OnRequestApprovalForSupplierCreditLimit(___Handlers As RemObjects.SDK.IROEventSinkHandlers, Message As RemObjects.SDK.IMessage)
        Dim param0 As String
        param0 = Message.ReadWideString("aTransactionID")
        Dim param1 As String
        param1 = Message.ReadWideString("aApproverUserID")
        Dim i As Integer = 0
        Do While i < ___Handlers.Count
            CType(___Handlers.Item(i), ISmartIMSApprovalEvents).OnRequestApprovalForSupplierCreditLimit(param0, param1)
            i = i + 1
        Loop
    End Sub
End Class
End Namespace
