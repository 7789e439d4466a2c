' Stand-in for RemObjects Data Abstract for .NET: data streamers (DataStreamer, Bin2DataStreamer).
' Bin2DataStreamer writes data readers into a stream (a Types.Binary) in a binary format of its
' own and reads them back as DataTables:
'   "SIB2", version byte; per table: 1, name, schema flag, column count, [name + type name per
'   column], rows (1 then one tagged value per column), 0; after the last table: 0.
Imports System.ComponentModel
Imports System.IO
Imports System.Text

Public Enum StreamerInitialization
  Read = 0
  Write = 1
  ReadWrite = 2
End Enum

Public MustInherit Class DataStreamer
  Inherits Component

  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(container As IContainer)
    Me.New()
    container?.Add(Me)
  End Sub

  ''' <summary>
  ''' Nothing in this stub reads SendReducedDelta; in Data Abstract the flag makes the streamer send
  ''' a delta with only the changed fields instead of every field.
  ''' </summary>
  Public Property SendReducedDelta As Boolean
  Public MustOverride Sub InitializeStreamer(stream As Stream, mode As StreamerInitialization)
  Public MustOverride Sub WriteDataReader(reader As IDataReader, schemaTable As Schema.SchemaDataTable, maxRecords As Integer, includeSchema As Boolean)
  Public MustOverride Function ReadDataTable() As DataTable
  Public MustOverride Sub FinalizeStreamer()
End Class

Public Class Bin2DataStreamer
  Inherits DataStreamer

  Private Shared ReadOnly Magic As Byte() = Encoding.ASCII.GetBytes("SIB2")
  Private FStream As Stream
  Private FWriter As BinaryWriter
  Private FReader As BinaryReader

  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(container As IContainer)
    MyBase.New(container)
  End Sub

  ''' <summary>Read starts at the stream's beginning; Write and ReadWrite write from the current position.</summary>
  Public Overrides Sub InitializeStreamer(stream As Stream, mode As StreamerInitialization)
    FinalizeStreamer()
    FStream = stream
    If mode = StreamerInitialization.Read Then
      stream.Position = 0
      FReader = New BinaryReader(stream, Encoding.UTF8, True)
      Dim head As Byte() = FReader.ReadBytes(5)
      If head.Length < 5 OrElse Encoding.ASCII.GetString(head, 0, 4) <> "SIB2" Then Throw New DAException("The stream holds no Bin2 data.")
    Else
      FWriter = New BinaryWriter(stream, Encoding.UTF8, True)
      FWriter.Write(Magic)
      FWriter.Write(CByte(1))
    End If
  End Sub

  ''' <summary>Writes up to maxRecords rows (all for -1 or less); column names and types only with includeSchema.</summary>
  Public Overrides Sub WriteDataReader(reader As IDataReader, schemaTable As Schema.SchemaDataTable, maxRecords As Integer, includeSchema As Boolean)
    If FWriter Is Nothing Then Throw New DAException("The streamer is not initialized for writing.")
    If schemaTable Is Nothing Then schemaTable = Schema.Schema.DeriveDataReaderSchema(reader, "Table")
    FWriter.Write(CByte(1))
    FWriter.Write(If(schemaTable.Name, ""))
    FWriter.Write(includeSchema)
    FWriter.Write(schemaTable.Fields.Count)
    If includeSchema Then
      For Each f As Schema.SchemaField In schemaTable.Fields
        FWriter.Write(f.Name)
        FWriter.Write(f.DataType.FullName)
      Next
    End If
    Dim rows As Integer = 0
    While (maxRecords < 0 OrElse rows < maxRecords) AndAlso reader.Read()
      FWriter.Write(CByte(1))
      For i As Integer = 0 To schemaTable.Fields.Count - 1
        WriteValue(FWriter, reader.GetValue(i))
      Next
      rows += 1
    End While
    FWriter.Write(CByte(0))
  End Sub

  ''' <summary>The next table of the stream, or Nothing after the last.</summary>
  Public Overrides Function ReadDataTable() As DataTable
    If FReader Is Nothing Then Throw New DAException("The streamer is not initialized for reading.")
    If FStream.Position >= FStream.Length OrElse FReader.ReadByte() = 0 Then Return Nothing
    Dim table As New DataTable(FReader.ReadString())
    Dim withSchema As Boolean = FReader.ReadBoolean()
    Dim count As Integer = FReader.ReadInt32()
    For i As Integer = 0 To count - 1
      If withSchema Then
        Dim name As String = FReader.ReadString()
        table.Columns.Add(name, If(Type.GetType(FReader.ReadString()), GetType(Object)))
      Else
        table.Columns.Add("Column" & (i + 1), GetType(Object))
      End If
    Next
    While FReader.ReadByte() = 1
      Dim values(count - 1) As Object
      For i As Integer = 0 To count - 1
        values(i) = ReadValue(FReader)
      Next
      table.Rows.Add(values)
    End While
    Return table
  End Function

  Public Overrides Sub FinalizeStreamer()
    If FWriter IsNot Nothing Then
      FWriter.Write(CByte(0))
      FWriter.Flush()
      FWriter.Dispose()
      FWriter = Nothing
    End If
    If FReader IsNot Nothing Then
      FReader.Dispose()
      FReader = Nothing
    End If
    FStream = Nothing
  End Sub

  Private Shared Sub WriteValue(w As BinaryWriter, value As Object)
    If value Is Nothing OrElse value Is DBNull.Value Then
      w.Write(CByte(0))
    ElseIf TypeOf value Is String Then
      w.Write(CByte(1)) : w.Write(CStr(value))
    ElseIf TypeOf value Is Integer Then
      w.Write(CByte(2)) : w.Write(CInt(value))
    ElseIf TypeOf value Is Long Then
      w.Write(CByte(3)) : w.Write(CLng(value))
    ElseIf TypeOf value Is Double OrElse TypeOf value Is Single Then
      w.Write(CByte(4)) : w.Write(Convert.ToDouble(value))
    ElseIf TypeOf value Is Decimal Then
      w.Write(CByte(5)) : w.Write(CDec(value))
    ElseIf TypeOf value Is DateTime Then
      w.Write(CByte(6)) : w.Write(CDate(value).Ticks)
    ElseIf TypeOf value Is Boolean Then
      w.Write(CByte(7)) : w.Write(CBool(value))
    ElseIf TypeOf value Is Guid Then
      w.Write(CByte(8)) : w.Write(CType(value, Guid).ToByteArray())
    ElseIf TypeOf value Is Byte() Then
      Dim bytes As Byte() = CType(value, Byte())
      w.Write(CByte(9)) : w.Write(bytes.Length) : w.Write(bytes)
    ElseIf TypeOf value Is Short OrElse TypeOf value Is Byte Then
      w.Write(CByte(10)) : w.Write(Convert.ToInt16(value))
    Else
      w.Write(CByte(1)) : w.Write(Convert.ToString(value, Globalization.CultureInfo.InvariantCulture))
    End If
  End Sub

  Private Shared Function ReadValue(r As BinaryReader) As Object
    Select Case r.ReadByte()
      Case 0 : Return DBNull.Value
      Case 1 : Return r.ReadString()
      Case 2 : Return r.ReadInt32()
      Case 3 : Return r.ReadInt64()
      Case 4 : Return r.ReadDouble()
      Case 5 : Return r.ReadDecimal()
      Case 6 : Return New DateTime(r.ReadInt64())
      Case 7 : Return r.ReadBoolean()
      Case 8 : Return New Guid(r.ReadBytes(16))
      Case 9 : Return r.ReadBytes(r.ReadInt32())
      Case 10 : Return r.ReadInt16()
      Case Else : Throw New DAException("Bad value tag in Bin2 data.")
    End Select
  End Function
End Class
