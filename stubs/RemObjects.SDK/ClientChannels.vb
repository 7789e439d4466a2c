' Stand-in for RemObjects SDK for .NET: the client side (IClientChannel, IpHttpClientChannel,
' IRemoteService and the Proxy base of generated service proxies).
Imports System.IO
Imports System.Net

Public Interface IClientChannel
  Sub Dispatch(message As IMessage)
End Interface

Public Interface IRemoteService
  ReadOnly Property Message As IMessage
  ReadOnly Property Channel As IClientChannel
  ReadOnly Property ServiceName As String
End Interface

Public MustInherit Class ClientChannel
  Implements IClientChannel

  ''' <summary>Sends the request and replaces the message with the reply; a server error is thrown.</summary>
  Public MustOverride Sub Dispatch(message As IMessage) Implements IClientChannel.Dispatch

  ''' <summary>A channel for the URL's scheme (http and https).</summary>
  Public Shared Function ChannelMatchingTargetUri(uri As Uri) As ClientChannel
    ' Any scheme other than http or https throws here, whereas the SDK's ChannelMatchingTargetUri
    ' also builds channels for its other schemes, such as TCP.
    If uri.Scheme = Uri.UriSchemeHttp OrElse uri.Scheme = Uri.UriSchemeHttps Then
      Return New IpHttpClientChannel() With {.TargetUrl = uri.ToString()}
    End If
    Throw New ROException("No client channel for " & uri.Scheme)
  End Function

  ''' <summary>Fetches the events the server queued for this client (same client id as the message).</summary>
  Public Function FetchEvents(template As IMessage) As IMessage()
    Dim poll As IMessage = template.Clone()
    poll.InitializeRequestMessage(Me, "", "", "EventPoll")
    poll.Kind = MessageKind.EventPoll
    poll.FinalizeMessage()
    Dispatch(poll)
    Dim items As Byte()() = CType(poll.Read("Events", GetType(Byte()()), StreamingFormat.Default), Byte()())
    Dim result As New List(Of IMessage)
    For Each bytes As Byte() In If(items, New Byte()() {})
      Dim ev As IMessage = template.Clone()
      ev.ReadFromStream(New MemoryStream(bytes))
      result.Add(ev)
    Next
    Return result.ToArray()
  End Function
End Class

''' <summary>Posts messages to a server channel over HTTP.</summary>
Public Class IpHttpClientChannel
  Inherits ClientChannel

  Public Property TargetUrl As String
  ''' <summary>Milliseconds to wait for a reply.</summary>
  Public Property Timeout As Integer = 900000

  Public Overrides Sub Dispatch(message As IMessage)
    Dim body As Byte()
    Using ms As New MemoryStream()
      message.WriteToStream(ms)
      body = ms.ToArray()
    End Using
    Dim request As HttpWebRequest = CType(WebRequest.Create(TargetUrl), HttpWebRequest)
    request.Method = "POST"
    request.ContentType = message.ContentType
    request.ContentLength = body.Length
    request.Timeout = Timeout
    request.ReadWriteTimeout = Timeout
    request.ServicePoint.Expect100Continue = False
    request.KeepAlive = False
    Using s As Stream = request.GetRequestStream()
      s.Write(body, 0, body.Length)
    End Using
    Dim reply As Byte()
    Try
      Using response As HttpWebResponse = CType(request.GetResponse(), HttpWebResponse)
        Using rs As Stream = response.GetResponseStream(), ms As New MemoryStream()
          rs.CopyTo(ms)
          reply = ms.ToArray()
        End Using
      End Using
    Catch ex As WebException When ex.Response IsNot Nothing
      Using rs As New StreamReader(ex.Response.GetResponseStream())
        Throw New ROException(CInt(CType(ex.Response, HttpWebResponse).StatusCode) & " " & rs.ReadToEnd(), ex)
      End Using
    End Try
    message.Clear()
    If reply.Length = 0 Then Return
    message.ReadFromStream(New MemoryStream(reply))
    If message.Kind = MessageKind.Exception Then
      Throw New ServerException(message.ReadUtf8String("ExceptionClass"), message.ReadUtf8String("Message"))
    End If
  End Sub
End Class

''' <summary>Base of the generated client proxies.</summary>
Public MustInherit Class Proxy
  Private ReadOnly FCustomInterfaceName As String

  Protected Sub New(message As IMessage, clientChannel As IClientChannel)
    Me.New(message, clientChannel, Nothing)
  End Sub

  Protected Sub New(message As IMessage, clientChannel As IClientChannel, interfaceName As String)
    Me.Message = message
    Me.ClientChannel = clientChannel
    FCustomInterfaceName = interfaceName
  End Sub

  Protected Sub New(remoteService As IRemoteService)
    Me.New(remoteService.Message, remoteService.Channel, remoteService.ServiceName)
  End Sub

  Protected Sub New(remoteService As IRemoteService, interfaceName As String)
    Me.New(remoteService.Message, remoteService.Channel, interfaceName)
  End Sub

  Protected Sub New(uri As Uri)
    Me.New(New BinMessage(), Global.RemObjects.SDK.ClientChannel.ChannelMatchingTargetUri(uri))
  End Sub

  Protected Sub New(url As String)
    Me.New(New Uri(url))
  End Sub

  Public Property Message As IMessage
  Public Property ClientChannel As IClientChannel

  Public Overridable ReadOnly Property InterfaceName As String
    Get
      Return ""
    End Get
  End Property

  Public ReadOnly Property ActiveInterfaceName As String
    Get
      Return If(String.IsNullOrEmpty(FCustomInterfaceName), InterfaceName, FCustomInterfaceName)
    End Get
  End Property

  ''' <summary>A fresh message for one call, with this proxy's client id (its session).</summary>
  Protected Function ___GetMessage() As IMessage
    Return Message.Clone()
  End Function

  Protected Sub ___ClearMessage(message As IMessage)
    message.Clear()
  End Sub
End Class
