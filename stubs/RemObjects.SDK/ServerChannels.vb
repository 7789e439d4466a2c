' Stand-in for RemObjects SDK for .NET: the HTTP server channel (HttpServerChannel,
' IpHttpServerChannel, MessageDispatcher, SSL and security options). A small HTTP/1.1 server on
' a TcpListener (all interfaces, the given port; TLS through SslStream when enabled) passes
' each POST to the service named in the message and sends the reply.
Imports System.ComponentModel
Imports System.IO
Imports System.Net
Imports System.Net.Security
Imports System.Net.Sockets
Imports System.Security.Cryptography.X509Certificates
Imports System.Text
Imports System.Threading

Namespace Server
  ''' <summary>Serves one message format under a path of the channel ("/bin").</summary>
  Public Class MessageDispatcher
    Public Sub New()
    End Sub
    Public Sub New(path As String, message As IMessage)
      Me.Path = path
      Me.Message = message
    End Sub
    Public Property Path As String
    Public Property Message As IMessage
  End Class

  Public Class MessageDispatchers
    Inherits List(Of MessageDispatcher)
    Public Overloads Sub Add(path As String, message As IMessage)
      Add(New MessageDispatcher(path, message))
    End Sub
    ''' <summary>The dispatcher for the request path; the first one for the root path.</summary>
    Public Function FindDispatcher(requestPath As String) As MessageDispatcher
      Dim p As String = If(requestPath, "").Trim("/"c)
      For Each d As MessageDispatcher In Me
        If String.Equals(If(d.Path, "").Trim("/"c), p, StringComparison.OrdinalIgnoreCase) Then Return d
      Next
      If p.Length = 0 AndAlso Count > 0 Then Return Me(0)
      Return Nothing
    End Function
  End Class

  Public Enum ClientAccessPolicyType
    None = 0
    AllowAll = 1
  End Enum

  Public Class HttpServerSettings
    Public Property Port As Integer = 8099
    Public Property ServerName As String = "RemObjects SDK stand-in HTTP Server"
  End Class

  Public Class ServerSslOptions
    Public Property Enabled As Boolean
    Public Property UseTls As Boolean
    Public Property Certificate As X509Certificate2
  End Class

  Public Class HttpSecurityOptions
    ''' <summary>Largest request body in bytes; 0 or less means no limit.</summary>
    Public Property MaxRequestSize As Long
    ''' <summary>Seconds a client may take to send a request; 0 or less means no limit.</summary>
    Public Property MaxRequestTime As Integer
  End Class

  Public Class HttpServerChannel
    Inherits Component
    Implements ISupportInitialize

    Private ReadOnly FLock As New Object
    Private FListener As TcpListener
    Private FAcceptThread As Thread
    Private ReadOnly FClients As New HashSet(Of TcpClient)
    Private FBusy As Integer

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(container As IContainer)
      Me.New()
      container?.Add(Me)
    End Sub

    Public ReadOnly Property Dispatchers As New MessageDispatchers
    Public ReadOnly Property HttpServer As New HttpServerSettings
    Public ReadOnly Property SslOptions As New ServerSslOptions
    Public ReadOnly Property SecurityOptions As New HttpSecurityOptions
    Public Property SendClientAccessPolicyXml As ClientAccessPolicyType
    Public Property SendCrossOriginHeader As Boolean
    ''' <summary>Seconds Close waits for requests in progress before it drops them.</summary>
    Public Property CloseTimeout As Integer = 30

    Public Property Port As Integer
      Get
        Return HttpServer.Port
      End Get
      Set(value As Integer)
        HttpServer.Port = value
      End Set
    End Property

    Public Property Active As Boolean
      Get
        Return FListener IsNot Nothing
      End Get
      Set(value As Boolean)
        If value Then Open() Else Close()
      End Set
    End Property

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub
    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub

    ''' <summary>Starts listening on the port (all interfaces).</summary>
    Public Sub Open()
      SyncLock FLock
        If FListener IsNot Nothing Then Return
        If SslOptions.Enabled AndAlso SslOptions.Certificate Is Nothing Then Throw New ROException("SSL is enabled but no certificate is set.")
        Dim listener As New TcpListener(IPAddress.Any, Port)
        listener.Start()
        FListener = listener
        FAcceptThread = New Thread(Sub() AcceptLoop(listener)) With {.IsBackground = True, .Name = "HttpServerChannel:" & Port}
        FAcceptThread.Start()
      End SyncLock
    End Sub

    ''' <summary>Stops listening, waits for requests in progress (up to CloseTimeout) and drops the rest.</summary>
    Public Sub Close()
      Dim listener As TcpListener
      SyncLock FLock
        listener = FListener
        FListener = Nothing
      End SyncLock
      If listener Is Nothing Then Return
      listener.Stop()
      Dim until As DateTime = DateTime.Now.AddSeconds(CloseTimeout)
      While Thread.VolatileRead(FBusy) > 0 AndAlso DateTime.Now < until
        Thread.Sleep(50)
      End While
      SyncLock FClients
        For Each c As TcpClient In FClients
          c.Close()
        Next
        FClients.Clear()
      End SyncLock
    End Sub

    Protected Overrides Sub Dispose(disposing As Boolean)
      If disposing Then Close()
      MyBase.Dispose(disposing)
    End Sub

    Private Sub AcceptLoop(listener As TcpListener)
      Do
        Dim client As TcpClient
        Try
          client = listener.AcceptTcpClient()
        Catch
          Return
        End Try
        SyncLock FClients
          FClients.Add(client)
        End SyncLock
        ThreadPool.QueueUserWorkItem(Sub(state) ServeClient(client))
      Loop
    End Sub

    Private Sub ServeClient(client As TcpClient)
      Try
        Dim timeout As Integer = If(SecurityOptions.MaxRequestTime > 0, SecurityOptions.MaxRequestTime * 1000, 0)
        client.ReceiveTimeout = timeout
        Dim stream As Stream = client.GetStream()
        If SslOptions.Enabled Then
          Dim ssl As New SslStream(stream, False)
          ssl.AuthenticateAsServer(SslOptions.Certificate, False, System.Security.Authentication.SslProtocols.Tls12 Or System.Security.Authentication.SslProtocols.Tls11 Or System.Security.Authentication.SslProtocols.Tls, False)
          stream = ssl
        End If
        Using stream
          ServeRequest(stream, client)
        End Using
      Catch
        ' A broken or timed-out connection only ends this client.
      Finally
        SyncLock FClients
          FClients.Remove(client)
        End SyncLock
        client.Close()
      End Try
    End Sub

    Private Shared Function ReadLine(stream As Stream) As String
      Dim bytes As New List(Of Byte)
      Do
        Dim b As Integer = stream.ReadByte()
        If b < 0 Then
          If bytes.Count = 0 Then Return Nothing
          Exit Do
        End If
        If b = 10 Then Exit Do
        If b <> 13 Then bytes.Add(CByte(b))
        If bytes.Count > 65536 Then Throw New IOException("Header line too long.")
      Loop
      Return Encoding.ASCII.GetString(bytes.ToArray())
    End Function

    Private Shared Function ReadExactly(stream As Stream, length As Long) As Byte()
      Dim buffer(CInt(length) - 1) As Byte
      Dim read As Integer = 0
      While read < length
        Dim n As Integer = stream.Read(buffer, read, CInt(length) - read)
        If n <= 0 Then Throw New EndOfStreamException()
        read += n
      End While
      Return buffer
    End Function

    Private Sub ServeRequest(stream As Stream, client As TcpClient)
      Dim requestLine As String = ReadLine(stream)
      If String.IsNullOrEmpty(requestLine) Then Return
      Dim parts As String() = requestLine.Split(" "c)
      If parts.Length < 2 Then
        SendResponse(stream, 400, "Bad Request", "text/plain", Encoding.UTF8.GetBytes("Bad request line"))
        Return
      End If
      Dim method As String = parts(0).ToUpperInvariant()
      Dim path As String = parts(1)
      If path.Contains("?") Then path = path.Substring(0, path.IndexOf("?"c))
      Dim headers As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
      Do
        Dim line As String = ReadLine(stream)
        If String.IsNullOrEmpty(line) Then Exit Do
        Dim colon As Integer = line.IndexOf(":"c)
        If colon > 0 Then headers(line.Substring(0, colon).Trim()) = line.Substring(colon + 1).Trim()
      Loop

      If method = "GET" OrElse method = "HEAD" Then
        If SendClientAccessPolicyXml = ClientAccessPolicyType.AllowAll AndAlso path.EndsWith("/clientaccesspolicy.xml", StringComparison.OrdinalIgnoreCase) Then
          SendResponse(stream, 200, "OK", "text/xml", Encoding.UTF8.GetBytes("<?xml version=""1.0"" encoding=""utf-8""?><access-policy><cross-domain-access><policy><allow-from><domain uri=""*""/></allow-from><grant-to><resource path=""/"" include-subpaths=""true""/></grant-to></policy></cross-domain-access></access-policy>"))
        Else
          Dim names As String = String.Join(", ", Dispatchers.Select(Function(d) "/" & d.Path))
          SendResponse(stream, 200, "OK", "text/plain", Encoding.UTF8.GetBytes(HttpServer.ServerName & ": POST messages to " & names))
        End If
        Return
      End If
      If method <> "POST" Then
        SendResponse(stream, 405, "Method Not Allowed", "text/plain", Encoding.UTF8.GetBytes("Only POST is served"))
        Return
      End If

      Dim dispatcher As MessageDispatcher = Dispatchers.FindDispatcher(path)
      If dispatcher Is Nothing OrElse dispatcher.Message Is Nothing Then
        SendResponse(stream, 404, "Not Found", "text/plain", Encoding.UTF8.GetBytes("No dispatcher for " & path))
        Return
      End If

      Dim expect As String = Nothing
      If headers.TryGetValue("Expect", expect) AndAlso expect.StartsWith("100", StringComparison.Ordinal) Then
        Dim cont As Byte() = Encoding.ASCII.GetBytes("HTTP/1.1 100 Continue" & vbCrLf & vbCrLf)
        stream.Write(cont, 0, cont.Length)
      End If

      Dim template As Message = TryCast(dispatcher.Message, Message)
      Dim limit As Long = SecurityOptions.MaxRequestSize
      If template IsNot Nothing AndAlso template.MaxMessageSize > 0 AndAlso (limit <= 0 OrElse template.MaxMessageSize < limit) Then limit = template.MaxMessageSize
      Dim body As Byte()
      Dim lengthText As String = Nothing
      Dim encodingText As String = Nothing
      If headers.TryGetValue("Transfer-Encoding", encodingText) AndAlso encodingText.IndexOf("chunked", StringComparison.OrdinalIgnoreCase) >= 0 Then
        Using ms As New MemoryStream()
          Do
            Dim sizeLine As String = ReadLine(stream)
            Dim size As Long = Convert.ToInt64(sizeLine.Split(";"c)(0).Trim(), 16)
            If size = 0 Then
              While Not String.IsNullOrEmpty(ReadLine(stream))
              End While
              Exit Do
            End If
            If limit > 0 AndAlso ms.Length + size > limit Then
              SendResponse(stream, 413, "Request Entity Too Large", "text/plain", Encoding.UTF8.GetBytes("Request too large"))
              Return
            End If
            Dim chunk As Byte() = ReadExactly(stream, size)
            ms.Write(chunk, 0, chunk.Length)
            ReadLine(stream)
          Loop
          body = ms.ToArray()
        End Using
      ElseIf headers.TryGetValue("Content-Length", lengthText) Then
        Dim length As Long = Long.Parse(lengthText)
        If limit > 0 AndAlso length > limit Then
          SendResponse(stream, 413, "Request Entity Too Large", "text/plain", Encoding.UTF8.GetBytes("Request too large"))
          Return
        End If
        body = ReadExactly(stream, length)
      Else
        SendResponse(stream, 411, "Length Required", "text/plain", Encoding.UTF8.GetBytes("Content-Length required"))
        Return
      End If

      Interlocked.Increment(FBusy)
      Try
        Dim message As IMessage = dispatcher.Message.Clone()
        Try
          message.ReadFromStream(New MemoryStream(body))
        Catch ex As Exception
          SendResponse(stream, 400, "Bad Request", "text/plain", Encoding.UTF8.GetBytes(ex.Message))
          Return
        End Try
        Dim info As New ServerChannelInfo(Me, client.Client.RemoteEndPoint?.ToString())
        Dim reply As Byte() = New Byte() {}
        If ServiceRegistry.ProcessMessage(message, info) Then
          Using ms As New MemoryStream()
            message.WriteToStream(ms)
            reply = ms.ToArray()
          End Using
        End If
        SendResponse(stream, 200, "OK", message.ContentType, reply)
      Finally
        Interlocked.Decrement(FBusy)
      End Try
    End Sub

    Private Sub SendResponse(stream As Stream, status As Integer, reason As String, contentType As String, body As Byte())
      Dim head As New StringBuilder()
      head.Append("HTTP/1.1 ").Append(status).Append(" "c).Append(reason).Append(vbCrLf)
      head.Append("Server: ").Append(HttpServer.ServerName).Append(vbCrLf)
      head.Append("Content-Type: ").Append(contentType).Append(vbCrLf)
      head.Append("Content-Length: ").Append(body.Length).Append(vbCrLf)
      If SendCrossOriginHeader Then head.Append("Access-Control-Allow-Origin: *").Append(vbCrLf)
      head.Append("Connection: close").Append(vbCrLf).Append(vbCrLf)
      Dim headBytes As Byte() = Encoding.ASCII.GetBytes(head.ToString())
      stream.Write(headBytes, 0, headBytes.Length)
      stream.Write(body, 0, body.Length)
      stream.Flush()
    End Sub
  End Class

  ''' <summary>The HTTP server channel the main window hosts.</summary>
  Public Class IpHttpServerChannel
    Inherits HttpServerChannel
    Public Sub New()
      MyBase.New()
    End Sub
    Public Sub New(container As IContainer)
      MyBase.New(container)
    End Sub
  End Class
End Namespace
