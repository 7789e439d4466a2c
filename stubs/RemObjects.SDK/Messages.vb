' Stand-in for RemObjects SDK for .NET: messages (IMessage, BinMessage) and the SDK's exceptions.
' BinMessage uses a binary format of its own (see WriteToStream).
Imports System.IO
Imports System.Text

Public Enum MessageKind As Byte
  Request = 1
  Response = 2
  [Event] = 3
  [Exception] = 4
  ''' <summary>A client asks for the events queued for its session.</summary>
  EventPoll = 5
End Enum

Public Interface IMessage
  Inherits ISerializer
  Property ClientID As Guid
  Property Kind As MessageKind
  Property LibraryName As String
  Property InterfaceName As String
  Property MessageName As String
  Property ContentType As String
  Sub InitializeRequestMessage(channel As IClientChannel, libraryName As String, interfaceName As String, messageName As String)
  Sub InitializeResponseMessage(channelInfo As Server.IServerChannelInfo, libraryName As String, interfaceName As String, messageName As String)
  Sub InitializeEventMessage(channel As Server.IServerEventChannel, interfaceName As String, messageName As String)
  Sub InitializeExceptionMessage(failure As Exception)
  Sub FinalizeMessage()
  Sub Clear()
  Function Clone() As IMessage
  Sub WriteToStream(stream As Stream)
  Sub ReadFromStream(stream As Stream)
End Interface

''' <summary>Header (kind, client id, names) plus the named values of the body.</summary>
Public MustInherit Class Message
  Inherits Serializer
  Implements IMessage

  Public Property ClientID As Guid = Guid.NewGuid() Implements IMessage.ClientID
  Public Property Kind As MessageKind = MessageKind.Request Implements IMessage.Kind
  Public Property LibraryName As String = "" Implements IMessage.LibraryName
  Public Property InterfaceName As String = "" Implements IMessage.InterfaceName
  Public Property MessageName As String = "" Implements IMessage.MessageName
  Public Property ContentType As String = "application/octet-stream" Implements IMessage.ContentType
  Public Property MaxMessageSize As Integer
  Public Property MaxDecompressedMessageSize As Integer
  Public Property SerializerInstance As Serializer
  Public ReadOnly Property Finalized As Boolean

  Private Sub Initialize(kind As MessageKind, libraryName As String, interfaceName As String, messageName As String)
    Fields.Clear()
    _Finalized = False
    Me.Kind = kind
    Me.LibraryName = If(libraryName, "")
    Me.InterfaceName = If(interfaceName, "")
    Me.MessageName = If(messageName, "")
  End Sub

  Public Sub InitializeRequestMessage(channel As IClientChannel, libraryName As String, interfaceName As String, messageName As String) Implements IMessage.InitializeRequestMessage
    Initialize(MessageKind.Request, libraryName, interfaceName, messageName)
  End Sub

  Public Sub InitializeResponseMessage(channelInfo As Server.IServerChannelInfo, libraryName As String, interfaceName As String, messageName As String) Implements IMessage.InitializeResponseMessage
    Initialize(MessageKind.Response, libraryName, interfaceName, messageName)
  End Sub

  Public Sub InitializeEventMessage(channel As Server.IServerEventChannel, interfaceName As String, messageName As String) Implements IMessage.InitializeEventMessage
    Initialize(MessageKind.Event, "", interfaceName, messageName)
  End Sub

  Public Sub InitializeExceptionMessage(failure As Exception) Implements IMessage.InitializeExceptionMessage
    Initialize(MessageKind.Exception, LibraryName, InterfaceName, MessageName)
    WriteUtf8String("ExceptionClass", failure.GetType().Name)
    WriteUtf8String("Message", failure.Message)
  End Sub

  Public Sub FinalizeMessage() Implements IMessage.FinalizeMessage
    _Finalized = True
  End Sub

  Public Sub Clear() Implements IMessage.Clear
    Fields.Clear()
    _Finalized = False
  End Sub

  ''' <summary>An empty message with the same settings and client id.</summary>
  Public Function Clone() As IMessage Implements IMessage.Clone
    Dim copy As Message = CType(Activator.CreateInstance(Me.GetType()), Message)
    copy.ClientID = ClientID
    copy.ContentType = ContentType
    copy.MaxMessageSize = MaxMessageSize
    copy.MaxDecompressedMessageSize = MaxDecompressedMessageSize
    copy.SerializerInstance = SerializerInstance
    Return copy
  End Function

  Public MustOverride Sub WriteToStream(stream As Stream) Implements IMessage.WriteToStream
  Public MustOverride Sub ReadFromStream(stream As Stream) Implements IMessage.ReadFromStream

  ''' <summary>Throws the server's error carried by an exception message.</summary>
  Public Sub RaiseIfException()
    If Kind = MessageKind.Exception Then
      Throw New ServerException(ReadUtf8String("ExceptionClass"), ReadUtf8String("Message"))
    End If
  End Sub
End Class

''' <summary>
''' The binary message. Layout (little endian): "SROB", version 1, kind byte, client id (16 bytes),
''' library, interface and message names, field count, fields. A field is its name, a WireTag
''' byte and the value: strings as Int32 byte length (-1 = Nothing) and bytes (Latin-1 for Ansi,
''' UTF-16LE for Wide, UTF-8 for Utf8 and XML), Int32/Int64/Double as is, Boolean one byte,
''' DateTime ticks + kind byte, Decimal four Int32, Guid 16 bytes, Binary length + bytes, a struct
''' its type name, count and fields, an array its count and unnamed item fields.
''' </summary>
Public Class BinMessage
  Inherits Message

  Private Shared ReadOnly Magic As Byte() = Encoding.ASCII.GetBytes("SROB")
  Private Shared ReadOnly Latin1 As Encoding = Encoding.GetEncoding(28591)

  Public Sub New()
    MyBase.New()
  End Sub

  Public Overrides Sub WriteToStream(stream As Stream)
    Using w As New BinaryWriter(stream, Encoding.UTF8, True)
      w.Write(Magic)
      w.Write(CByte(1))
      w.Write(CByte(Kind))
      w.Write(ClientID.ToByteArray())
      WriteText(w, LibraryName, Encoding.UTF8)
      WriteText(w, InterfaceName, Encoding.UTF8)
      WriteText(w, MessageName, Encoding.UTF8)
      WriteFields(w, Fields)
    End Using
  End Sub

  Public Overrides Sub ReadFromStream(stream As Stream)
    Using r As New BinaryReader(stream, Encoding.UTF8, True)
      Dim head As Byte() = r.ReadBytes(5)
      If head.Length < 5 OrElse head(0) <> Magic(0) OrElse head(1) <> Magic(1) OrElse head(2) <> Magic(2) OrElse head(3) <> Magic(3) Then
        Throw New InvalidDataException("The data is not a binary message.")
      End If
      If head(4) <> 1 Then Throw New InvalidDataException("Unsupported binary message version " & head(4))
      Kind = CType(r.ReadByte(), MessageKind)
      ClientID = New Guid(r.ReadBytes(16))
      LibraryName = ReadText(r, Encoding.UTF8)
      InterfaceName = ReadText(r, Encoding.UTF8)
      MessageName = ReadText(r, Encoding.UTF8)
      Fields.Clear()
      Fields.AddRange(ReadFields(r))
    End Using
  End Sub

  Public Function ToBytes() As Byte()
    Using ms As New MemoryStream()
      WriteToStream(ms)
      Return ms.ToArray()
    End Using
  End Function

  Private Shared Sub WriteText(w As BinaryWriter, text As String, enc As Encoding)
    If text Is Nothing Then
      w.Write(-1)
    Else
      Dim bytes As Byte() = enc.GetBytes(text)
      w.Write(bytes.Length)
      w.Write(bytes)
    End If
  End Sub

  Private Shared Function ReadText(r As BinaryReader, enc As Encoding) As String
    Dim length As Integer = r.ReadInt32()
    If length < 0 Then Return Nothing
    Return enc.GetString(ReadExactly(r, length))
  End Function

  Private Shared Function ReadExactly(r As BinaryReader, length As Integer) As Byte()
    Dim bytes As Byte() = r.ReadBytes(length)
    If bytes.Length <> length Then Throw New EndOfStreamException("The binary message is truncated.")
    Return bytes
  End Function

  Private Shared Sub WriteFields(w As BinaryWriter, fields As List(Of WireField))
    w.Write(fields.Count)
    For Each f As WireField In fields
      WriteField(w, f)
    Next
  End Sub

  Private Shared Function ReadFields(r As BinaryReader) As List(Of WireField)
    Dim count As Integer = r.ReadInt32()
    If count < 0 Then Throw New InvalidDataException("Bad field count.")
    Dim result As New List(Of WireField)(Math.Min(count, 1024))
    For i As Integer = 1 To count
      result.Add(ReadField(r))
    Next
    Return result
  End Function

  Private Shared Sub WriteField(w As BinaryWriter, f As WireField)
    WriteText(w, f.Name, Encoding.UTF8)
    Dim tag As WireTag = If(f.Value Is Nothing, WireTag.Null, f.Tag)
    w.Write(CByte(tag))
    Select Case tag
      Case WireTag.Null
      Case WireTag.AnsiString : WriteText(w, CStr(f.Value), Latin1)
      Case WireTag.WideString : WriteText(w, CStr(f.Value), Encoding.Unicode)
      Case WireTag.Utf8String, WireTag.Xml : WriteText(w, CStr(f.Value), Encoding.UTF8)
      Case WireTag.Int32 : w.Write(Convert.ToInt32(f.Value))
      Case WireTag.Int64 : w.Write(Convert.ToInt64(f.Value))
      Case WireTag.Double : w.Write(Convert.ToDouble(f.Value))
      Case WireTag.Boolean : w.Write(CBool(f.Value))
      Case WireTag.DateTime
        Dim d As DateTime = CDate(f.Value)
        w.Write(d.Ticks)
        w.Write(CByte(d.Kind))
      Case WireTag.Decimal
        For Each part As Integer In Decimal.GetBits(CDec(f.Value))
          w.Write(part)
        Next
      Case WireTag.Guid : w.Write(CType(f.Value, Guid).ToByteArray())
      Case WireTag.Binary
        Dim bytes As Byte() = CType(f.Value, Byte())
        w.Write(bytes.Length)
        w.Write(bytes)
      Case WireTag.Struct
        Dim s As WireStruct = CType(f.Value, WireStruct)
        WriteText(w, s.TypeName, Encoding.UTF8)
        WriteFields(w, s.Fields)
      Case WireTag.Array
        WriteFields(w, CType(f.Value, List(Of WireField)))
      Case Else
        Throw New InvalidDataException("Unknown field tag " & CInt(tag))
    End Select
  End Sub

  Private Shared Function ReadField(r As BinaryReader) As WireField
    Dim name As String = ReadText(r, Encoding.UTF8)
    Dim tag As WireTag = CType(r.ReadByte(), WireTag)
    Dim value As Object = Nothing
    Select Case tag
      Case WireTag.Null
      Case WireTag.AnsiString : value = ReadText(r, Latin1)
      Case WireTag.WideString : value = ReadText(r, Encoding.Unicode)
      Case WireTag.Utf8String, WireTag.Xml : value = ReadText(r, Encoding.UTF8)
      Case WireTag.Int32 : value = r.ReadInt32()
      Case WireTag.Int64 : value = r.ReadInt64()
      Case WireTag.Double : value = r.ReadDouble()
      Case WireTag.Boolean : value = r.ReadBoolean()
      Case WireTag.DateTime
        Dim ticks As Long = r.ReadInt64()
        value = New DateTime(ticks, CType(r.ReadByte(), DateTimeKind))
      Case WireTag.Decimal
        value = New Decimal(New Integer() {r.ReadInt32(), r.ReadInt32(), r.ReadInt32(), r.ReadInt32()})
      Case WireTag.Guid : value = New Guid(ReadExactly(r, 16))
      Case WireTag.Binary
        Dim length As Integer = r.ReadInt32()
        If length < 0 Then Throw New InvalidDataException("Bad binary length.")
        value = ReadExactly(r, length)
      Case WireTag.Struct
        Dim s As New WireStruct With {.TypeName = ReadText(r, Encoding.UTF8)}
        s.Fields.AddRange(ReadFields(r))
        value = s
      Case WireTag.Array
        value = ReadFields(r)
      Case Else
        Throw New InvalidDataException("Unknown field tag " & CInt(tag))
    End Select
    Return New WireField(name, tag, value)
  End Function
End Class

Public Class ROException
  Inherits Exception
  Public Sub New(message As String)
    MyBase.New(message)
  End Sub
  Public Sub New(message As String, inner As Exception)
    MyBase.New(message, inner)
  End Sub
End Class

''' <summary>An error raised on the server and carried back to the client.</summary>
Public Class ServerException
  Inherits ROException
  Public ReadOnly Property ServerExceptionClass As String
  Public Sub New(exceptionClass As String, message As String)
    MyBase.New(message)
    ServerExceptionClass = exceptionClass
  End Sub
End Class

Public Class SessionNotFoundException
  Inherits ROException
  Public Sub New(sessionID As Guid)
    MyBase.New("Session " & sessionID.ToString() & " could not be found.")
  End Sub
End Class
