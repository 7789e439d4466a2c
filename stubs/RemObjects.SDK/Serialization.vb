' Stand-in for RemObjects SDK for .NET: the serializer layer (StreamingFormat, Serializer,
' ComplexType, Remotable/StreamAs attributes, ITypeActivator, Types.Binary, StreamHelpers,
' ObjectDisposer). Values are kept as named fields; BinMessage turns them into bytes.
Imports System.IO
Imports System.Reflection
Imports System.Xml

''' <summary>How a string (or a value) is put on the wire.</summary>
Public Enum StreamingFormat
  [Default] = 0
  AnsiString = 1
  WideString = 2
  Utf8String = 3
End Enum

''' <summary>Type tags of the stand-in's own binary format.</summary>
Public Enum WireTag As Byte
  Null = 0
  AnsiString = 1
  WideString = 2
  Utf8String = 3
  Int32 = 4
  Int64 = 5
  [Double] = 6
  [Boolean] = 7
  DateTime = 8
  [Decimal] = 9
  Guid = 10
  Binary = 11
  Xml = 12
  Struct = 13
  Array = 14
End Enum

''' <summary>One named value (a parameter, a struct member or an array item).</summary>
Public Class WireField
  Public Name As String
  Public Tag As WireTag
  ''' <summary>String, Integer, Long, Double, Boolean, Date, Decimal, Guid, Byte(), WireStruct or List(Of WireField).</summary>
  Public Value As Object
  Public Sub New(name As String, tag As WireTag, value As Object)
    Me.Name = name : Me.Tag = tag : Me.Value = value
  End Sub
End Class

''' <summary>A struct on the wire: its type name and its members.</summary>
Public Class WireStruct
  Public TypeName As String
  Public ReadOnly Fields As New List(Of WireField)
End Class

<AttributeUsage(AttributeTargets.Class Or AttributeTargets.Struct)>
Public Class RemotableAttribute
  Inherits Attribute
  Public Property ActivatorClass As Type
End Class

<AttributeUsage(AttributeTargets.Property Or AttributeTargets.Field Or AttributeTargets.Parameter)>
Public Class StreamAsAttribute
  Inherits Attribute
  Public ReadOnly Property Format As StreamingFormat
  Public Sub New(format As StreamingFormat)
    Me.Format = format
  End Sub
End Class

Public Interface ITypeActivator
  Function CreateInstance() As Object
End Interface

''' <summary>Typed reads and writes of named values; IMessage extends it.</summary>
Public Interface ISerializer
  ReadOnly Property RecordStrictOrder As Boolean
  Sub WriteAnsiString(name As String, value As String)
  Sub WriteWideString(name As String, value As String)
  Sub WriteUtf8String(name As String, value As String)
  Sub WriteInt32(name As String, value As Integer)
  Sub WriteInt64(name As String, value As Long)
  Sub WriteDouble(name As String, value As Double)
  Sub WriteBoolean(name As String, value As Boolean)
  Sub WriteDateTime(name As String, value As DateTime)
  Sub WriteDecimal(name As String, value As Decimal)
  Sub WriteGuid(name As String, value As Guid)
  Sub WriteXml(name As String, value As XmlNode)
  Sub WriteBinary(name As String, value As Stream)
  Sub Write(name As String, value As Object, type As Type, format As StreamingFormat)
  Function ReadAnsiString(name As String) As String
  Function ReadWideString(name As String) As String
  Function ReadUtf8String(name As String) As String
  Function ReadInt32(name As String) As Integer
  Function ReadInt64(name As String) As Long
  Function ReadDouble(name As String) As Double
  Function ReadBoolean(name As String) As Boolean
  Function ReadDateTime(name As String) As DateTime
  Function ReadDecimal(name As String) As Decimal
  Function ReadGuid(name As String) As Guid
  Function ReadXml(name As String) As XmlNode
  Function ReadBinary(name As String) As Types.Binary
  Function Read(name As String, type As Type, format As StreamingFormat) As Object
End Interface

''' <summary>
''' Holds named values in write order and reads them back by name (case-insensitive), so
''' the order of reads does not matter. Structs and arrays nest further serializers.
''' </summary>
Public Class Serializer
  Implements ISerializer

  Protected ReadOnly Fields As List(Of WireField)

  Public Sub New()
    Fields = New List(Of WireField)
  End Sub

  Public Sub New(fields As List(Of WireField))
    Me.Fields = fields
  End Sub

  ''' <summary>Members always come in the order they were written.</summary>
  Public ReadOnly Property RecordStrictOrder As Boolean Implements ISerializer.RecordStrictOrder
    Get
      Return True
    End Get
  End Property

  Public ReadOnly Property FieldList As List(Of WireField)
    Get
      Return Fields
    End Get
  End Property

  Protected Sub Put(name As String, tag As WireTag, value As Object)
    If value Is Nothing Then tag = WireTag.Null
    ' A second write under the same name, compared case-insensitively, replaces the first and
    ' moves it to the end of the list. The real binary serializer stores no names and writes each
    ' value in sequence, so there both values would stay.
    Fields.RemoveAll(Function(f) String.Equals(f.Name, name, StringComparison.OrdinalIgnoreCase))
    Fields.Add(New WireField(name, tag, value))
  End Sub

  Public Function Find(name As String) As WireField
    For Each f As WireField In Fields
      If String.Equals(f.Name, name, StringComparison.OrdinalIgnoreCase) Then Return f
    Next
    Return Nothing
  End Function

  Private Function Raw(name As String) As Object
    Dim f As WireField = Find(name)
    ' A name that was never written, or was written as null, comes back as Nothing, so the typed
    ' reads below give 0, False, DateTime.MinValue or Guid.Empty instead of failing. This follows
    ' from lookup by name, whereas the real binary serializer reads the next value in sequence
    ' whatever name is passed.
    If f Is Nothing OrElse f.Tag = WireTag.Null Then Return Nothing
    Return f.Value
  End Function

  Public Sub WriteAnsiString(name As String, value As String) Implements ISerializer.WriteAnsiString
    Put(name, WireTag.AnsiString, value)
  End Sub
  Public Sub WriteWideString(name As String, value As String) Implements ISerializer.WriteWideString
    Put(name, WireTag.WideString, value)
  End Sub
  Public Sub WriteUtf8String(name As String, value As String) Implements ISerializer.WriteUtf8String
    Put(name, WireTag.Utf8String, value)
  End Sub
  Public Sub WriteInt32(name As String, value As Integer) Implements ISerializer.WriteInt32
    Put(name, WireTag.Int32, value)
  End Sub
  Public Sub WriteInt64(name As String, value As Long) Implements ISerializer.WriteInt64
    Put(name, WireTag.Int64, value)
  End Sub
  Public Sub WriteDouble(name As String, value As Double) Implements ISerializer.WriteDouble
    Put(name, WireTag.Double, value)
  End Sub
  Public Sub WriteBoolean(name As String, value As Boolean) Implements ISerializer.WriteBoolean
    Put(name, WireTag.Boolean, value)
  End Sub
  Public Sub WriteDateTime(name As String, value As DateTime) Implements ISerializer.WriteDateTime
    Put(name, WireTag.DateTime, value)
  End Sub
  Public Sub WriteDecimal(name As String, value As Decimal) Implements ISerializer.WriteDecimal
    Put(name, WireTag.Decimal, value)
  End Sub
  Public Sub WriteGuid(name As String, value As Guid) Implements ISerializer.WriteGuid
    Put(name, WireTag.Guid, value)
  End Sub
  Public Sub WriteXml(name As String, value As XmlNode) Implements ISerializer.WriteXml
    Put(name, WireTag.Xml, If(value Is Nothing, Nothing, value.OuterXml))
  End Sub
  Public Sub WriteBinary(name As String, value As Stream) Implements ISerializer.WriteBinary
    Put(name, WireTag.Binary, StreamBytes(value))
  End Sub

  Public Function ReadAnsiString(name As String) As String Implements ISerializer.ReadAnsiString
    Return AsString(Raw(name))
  End Function
  Public Function ReadWideString(name As String) As String Implements ISerializer.ReadWideString
    Return AsString(Raw(name))
  End Function
  Public Function ReadUtf8String(name As String) As String Implements ISerializer.ReadUtf8String
    Return AsString(Raw(name))
  End Function
  Public Function ReadInt32(name As String) As Integer Implements ISerializer.ReadInt32
    Dim v As Object = Raw(name)
    Return If(v Is Nothing, 0, Convert.ToInt32(v))
  End Function
  Public Function ReadInt64(name As String) As Long Implements ISerializer.ReadInt64
    Dim v As Object = Raw(name)
    Return If(v Is Nothing, 0L, Convert.ToInt64(v))
  End Function
  Public Function ReadDouble(name As String) As Double Implements ISerializer.ReadDouble
    Dim v As Object = Raw(name)
    Return If(v Is Nothing, 0.0, Convert.ToDouble(v))
  End Function
  Public Function ReadBoolean(name As String) As Boolean Implements ISerializer.ReadBoolean
    Dim v As Object = Raw(name)
    Return v IsNot Nothing AndAlso Convert.ToBoolean(v)
  End Function
  Public Function ReadDateTime(name As String) As DateTime Implements ISerializer.ReadDateTime
    Dim v As Object = Raw(name)
    Return If(v Is Nothing, DateTime.MinValue, CType(v, DateTime))
  End Function
  Public Function ReadDecimal(name As String) As Decimal Implements ISerializer.ReadDecimal
    Dim v As Object = Raw(name)
    Return If(v Is Nothing, 0D, Convert.ToDecimal(v))
  End Function
  Public Function ReadGuid(name As String) As Guid Implements ISerializer.ReadGuid
    Dim v As Object = Raw(name)
    If v Is Nothing Then Return Guid.Empty
    If TypeOf v Is String Then Return New Guid(CStr(v))
    Return CType(v, Guid)
  End Function
  Public Function ReadXml(name As String) As XmlNode Implements ISerializer.ReadXml
    Dim v As String = AsString(Raw(name))
    If v Is Nothing Then Return Nothing
    Dim doc As New XmlDocument With {.XmlResolver = Nothing}
    doc.LoadXml(v)
    Return doc.DocumentElement
  End Function
  Public Function ReadBinary(name As String) As Types.Binary Implements ISerializer.ReadBinary
    Dim v As Object = Raw(name)
    If v Is Nothing Then Return Nothing
    Return New Types.Binary(CType(v, Byte()))
  End Function

  Private Shared Function AsString(v As Object) As String
    If v Is Nothing Then Return Nothing
    If TypeOf v Is String Then Return CStr(v)
    Return Convert.ToString(v, Globalization.CultureInfo.InvariantCulture)
  End Function

  Friend Shared Function StreamBytes(value As Stream) As Byte()
    If value Is Nothing Then Return Nothing
    Dim ms As MemoryStream = TryCast(value, MemoryStream)
    If ms IsNot Nothing Then Return ms.ToArray()
    Using copy As New MemoryStream()
      If value.CanSeek Then value.Position = 0
      value.CopyTo(copy)
      Return copy.ToArray()
    End Using
  End Function

  ''' <summary>Writes any supported value: strings, numbers, dates, Binary, XML, ComplexType and arrays of these.</summary>
  Public Sub Write(name As String, value As Object, type As Type, format As StreamingFormat) Implements ISerializer.Write
    Dim f As WireField = ToField(name, value, type, format)
    Put(name, f.Tag, f.Value)
  End Sub

  Public Function Read(name As String, type As Type, format As StreamingFormat) As Object Implements ISerializer.Read
    Return FromField(Find(name), type)
  End Function

  Public Shared Function ToField(name As String, value As Object, type As Type, format As StreamingFormat) As WireField
    If value Is Nothing Then Return New WireField(name, WireTag.Null, Nothing)
    If type Is Nothing OrElse type Is GetType(Object) Then type = value.GetType()
    If type Is GetType(String) Then
      Select Case format
        Case StreamingFormat.AnsiString : Return New WireField(name, WireTag.AnsiString, value)
        Case StreamingFormat.Utf8String : Return New WireField(name, WireTag.Utf8String, value)
        Case Else : Return New WireField(name, WireTag.WideString, value)
      End Select
    End If
    If type.IsEnum Then Return New WireField(name, WireTag.Int32, Convert.ToInt32(value))
    If type Is GetType(Integer) OrElse type Is GetType(Short) OrElse type Is GetType(Byte) Then Return New WireField(name, WireTag.Int32, Convert.ToInt32(value))
    If type Is GetType(Long) Then Return New WireField(name, WireTag.Int64, value)
    If type Is GetType(Double) OrElse type Is GetType(Single) Then Return New WireField(name, WireTag.Double, Convert.ToDouble(value))
    If type Is GetType(Boolean) Then Return New WireField(name, WireTag.Boolean, value)
    If type Is GetType(DateTime) Then Return New WireField(name, WireTag.DateTime, value)
    If type Is GetType(Decimal) Then Return New WireField(name, WireTag.Decimal, value)
    If type Is GetType(Guid) Then Return New WireField(name, WireTag.Guid, value)
    If type Is GetType(Byte()) Then Return New WireField(name, WireTag.Binary, value)
    If GetType(Stream).IsAssignableFrom(type) Then Return New WireField(name, WireTag.Binary, StreamBytes(CType(value, Stream)))
    If GetType(XmlNode).IsAssignableFrom(type) Then Return New WireField(name, WireTag.Xml, CType(value, XmlNode).OuterXml)
    If type.IsArray Then
      Dim items As New List(Of WireField)
      Dim elementType As Type = type.GetElementType()
      For Each item As Object In CType(value, Array)
        items.Add(ToField(Nothing, item, elementType, format))
      Next
      Return New WireField(name, WireTag.Array, items)
    End If
    If TypeOf value Is ComplexType Then
      Dim s As New WireStruct With {.TypeName = value.GetType().Name}
      CType(value, ComplexType).WriteComplex(New Serializer(s.Fields))
      Return New WireField(name, WireTag.Struct, s)
    End If
    Throw New NotSupportedException("Type " & type.FullName & " cannot be streamed.")
  End Function

  Public Shared Function FromField(f As WireField, type As Type) As Object
    If f Is Nothing OrElse f.Tag = WireTag.Null Then
      If type IsNot Nothing AndAlso type.IsValueType Then Return Activator.CreateInstance(type)
      Return Nothing
    End If
    If type Is Nothing OrElse type Is GetType(Object) Then
      If f.Tag = WireTag.Struct Then Return f.Value
      If f.Tag = WireTag.Array Then Return CType(f.Value, List(Of WireField)).Select(Function(i) FromField(i, Nothing)).ToArray()
      If f.Tag = WireTag.Binary Then Return New Types.Binary(CType(f.Value, Byte()))
      Return f.Value
    End If
    If type Is GetType(String) Then Return If(TypeOf f.Value Is String, f.Value, Convert.ToString(f.Value, Globalization.CultureInfo.InvariantCulture))
    If type.IsEnum Then Return [Enum].ToObject(type, Convert.ToInt32(f.Value))
    If type Is GetType(Byte()) Then Return f.Value
    If GetType(Stream).IsAssignableFrom(type) Then Return New Types.Binary(CType(f.Value, Byte()))
    If GetType(XmlNode).IsAssignableFrom(type) Then
      Dim doc As New XmlDocument With {.XmlResolver = Nothing}
      doc.LoadXml(CStr(f.Value))
      Return doc.DocumentElement
    End If
    If type.IsArray Then
      Dim items As List(Of WireField) = CType(f.Value, List(Of WireField))
      Dim elementType As Type = type.GetElementType()
      Dim result As Array = Array.CreateInstance(elementType, items.Count)
      For i As Integer = 0 To items.Count - 1
        result.SetValue(FromField(items(i), elementType), i)
      Next
      Return result
    End If
    If GetType(ComplexType).IsAssignableFrom(type) Then
      Dim instance As ComplexType = CType(CreateRemotable(type), ComplexType)
      instance.ReadComplex(New Serializer(CType(f.Value, WireStruct).Fields))
      Return instance
    End If
    Return Convert.ChangeType(f.Value, type, Globalization.CultureInfo.InvariantCulture)
  End Function

  ''' <summary>Creates a struct through the activator named by its Remotable attribute.</summary>
  Public Shared Function CreateRemotable(type As Type) As Object
    Dim attr As RemotableAttribute = CType(Attribute.GetCustomAttribute(type, GetType(RemotableAttribute)), RemotableAttribute)
    If attr IsNot Nothing AndAlso attr.ActivatorClass IsNot Nothing Then
      Return CType(Activator.CreateInstance(attr.ActivatorClass), ITypeActivator).CreateInstance()
    End If
    Return Activator.CreateInstance(type)
  End Function
End Class

''' <summary>
''' Base of remotable structs. WriteComplex/ReadComplex stream the public read-write properties
''' in declaration order unless a struct overrides them.
''' </summary>
<Serializable>
Public MustInherit Class ComplexType
  Implements ComponentModel.INotifyPropertyChanged, IDisposable

  <NonSerialized>
  Private FPropertyChanged As ComponentModel.PropertyChangedEventHandler

  Public Custom Event PropertyChanged As ComponentModel.PropertyChangedEventHandler Implements ComponentModel.INotifyPropertyChanged.PropertyChanged
    AddHandler(value As ComponentModel.PropertyChangedEventHandler)
      FPropertyChanged = CType([Delegate].Combine(FPropertyChanged, value), ComponentModel.PropertyChangedEventHandler)
    End AddHandler
    RemoveHandler(value As ComponentModel.PropertyChangedEventHandler)
      FPropertyChanged = CType([Delegate].Remove(FPropertyChanged, value), ComponentModel.PropertyChangedEventHandler)
    End RemoveHandler
    RaiseEvent(sender As Object, e As ComponentModel.PropertyChangedEventArgs)
      If FPropertyChanged IsNot Nothing Then FPropertyChanged.Invoke(sender, e)
    End RaiseEvent
  End Event

  Protected Sub TriggerPropertyChanged(propertyName As String)
    RaiseEvent PropertyChanged(Me, New ComponentModel.PropertyChangedEventArgs(propertyName))
  End Sub

  Private Function StreamedProperties() As IEnumerable(Of PropertyInfo)
    Return Me.GetType().GetProperties(BindingFlags.Public Or BindingFlags.Instance).Where(Function(p) p.CanRead AndAlso p.CanWrite AndAlso p.GetIndexParameters().Length = 0).OrderBy(Function(p) p.MetadataToken)
  End Function

  Private Shared Function FormatOf(p As PropertyInfo) As StreamingFormat
    Dim a As StreamAsAttribute = CType(Attribute.GetCustomAttribute(p, GetType(StreamAsAttribute)), StreamAsAttribute)
    Return If(a Is Nothing, StreamingFormat.Default, a.Format)
  End Function

  Public Overridable Sub WriteComplex(serializer As Serializer)
    For Each p As PropertyInfo In StreamedProperties()
      serializer.Write(p.Name, p.GetValue(Me, Nothing), p.PropertyType, FormatOf(p))
    Next
  End Sub

  Public Overridable Sub ReadComplex(serializer As Serializer)
    For Each p As PropertyInfo In StreamedProperties()
      p.SetValue(Me, serializer.Read(p.Name, p.PropertyType, FormatOf(p)), Nothing)
    Next
  End Sub

  Public Overridable Sub Dispose() Implements IDisposable.Dispose
  End Sub
End Class

''' <summary>Disposes the objects an invoker registered once the reply is written.</summary>
Public Class ObjectDisposer
  Implements IDisposable
  Private ReadOnly FItems As List(Of Object)
  Public Sub New(capacity As Integer)
    FItems = New List(Of Object)(Math.Max(capacity, 1))
  End Sub
  Public Sub Add(item As Object)
    If item IsNot Nothing Then FItems.Add(item)
  End Sub
  Public Sub Dispose() Implements IDisposable.Dispose
    For Each item As Object In FItems
      If TypeOf item Is IDisposable Then
        CType(item, IDisposable).Dispose()
      ElseIf TypeOf item Is Array Then
        For Each element As Object In CType(item, Array)
          If TypeOf element Is IDisposable Then CType(element, IDisposable).Dispose()
        Next
      End If
    Next
    FItems.Clear()
  End Sub
End Class

Namespace Types
  ''' <summary>A block of bytes that travels as one value; a MemoryStream.</summary>
  Public Class Binary
    Inherits MemoryStream
    Public Sub New()
      MyBase.New()
    End Sub
    Public Sub New(data As Byte())
      MyBase.New()
      If data IsNot Nothing Then
        MyBase.Write(data, 0, data.Length)
        Position = 0
      End If
    End Sub
    Public Overloads Sub Write(buffer As Byte(), count As Integer)
      MyBase.Write(buffer, 0, count)
    End Sub
  End Class
End Namespace

Namespace Helpers
  Public NotInheritable Class StreamHelpers
    Private Sub New()
    End Sub
    ''' <summary>Copies the source from its current position to the end into the destination.</summary>
    Public Shared Sub CopyStreamToStream(source As Stream, destination As Stream)
      source.CopyTo(destination)
    End Sub
  End Class
End Namespace
