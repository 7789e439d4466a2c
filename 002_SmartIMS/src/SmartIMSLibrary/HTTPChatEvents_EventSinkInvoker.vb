Option Strict Off
Option Explicit On

Namespace SmartIMSLibrary
''' <summary>
''' Unpacks login, logout and chat-message events from an incoming message and passes each one to
''' every registered IHTTPChatEvents handler. There is one shared method per event.
''' </summary>
<System.Reflection.Obfuscation(Exclude:=True)> _
Public Class HTTPChatEvents_EventSinkInvoker
    Inherits RemObjects.SDK.EventSinkInvoker

    ''' <summary>
    ''' Client side of IHTTPChatEvents: reads each event's values in the order HTTPChatEvents_EventSinkProxy
    ''' writes them, then hands them to every handler in index order.
    ''' </summary>
    <System.Reflection.Obfuscation(Exclude:=True)> _
    Public Shared Sub Invoke_OnLogin(___Handlers As RemObjects.SDK.IROEventSinkHandlers, Message As RemObjects.SDK.IMessage)
        Dim param0 As TUserInfo
        ' The value is read once, before any handler runs. Every handler therefore gets the same
        ' TUserInfo object, and if the read fails, no handler is called.
        param0 = CType(Message.Read("aUserInfo", GetType(TUserInfo), RemObjects.SDK.StreamingFormat.Default), TUserInfo)
        Dim i As Integer = 0
        Do While i < ___Handlers.Count
            ' An entry that does not implement IHTTPChatEvents throws InvalidCastException here,
            ' and the handlers after it are not reached.
            CType(___Handlers.Item(i), IHTTPChatEvents).OnLogin(param0)
            i = i + 1
        Loop
    End Sub

    <System.Reflection.Obfuscation(Exclude:=True)> _
    Public Shared Sub Invoke_OnLogout(___Handlers As RemObjects.SDK.IROEventSinkHandlers, Message As RemObjects.SDK.IMessage)
        Dim param0 As String
        param0 = Message.ReadWideString("aUserID")
        Dim i As Integer = 0
        Do While i < ___Handlers.Count
            CType(___Handlers.Item(i), IHTTPChatEvents).OnLogout(param0)
            i = i + 1
        Loop
    End Sub

    <System.Reflection.Obfuscation(Exclude:=True)> _
    Public Shared Sub Invoke_OnSendMessage(___Handlers As RemObjects.SDK.IROEventSinkHandlers, Message As RemObjects.SDK.IMessage)
        Dim param0 As String
        ' The three values are looked up by the names aSenderUserID, aMessage and
        ' aIsPrivateMessage, so the sending side must use these exact names.
        param0 = Message.ReadWideString("aSenderUserID")
        Dim param1 As String
        param1 = Message.ReadWideString("aMessage")
        Dim param2 As Boolean
        param2 = Message.ReadBoolean("aIsPrivateMessage")
        Dim i As Integer = 0
        Do While i < ___Handlers.Count
            CType(___Handlers.Item(i), IHTTPChatEvents).OnSendMessage(param0, param1, param2)
            i = i + 1
        Loop
    End Sub
End Class
End Namespace
