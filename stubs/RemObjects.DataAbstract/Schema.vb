' Stand-in for RemObjects Data Abstract for .NET: schemas. Schema.Schema.DeriveDataReaderSchema
' describes a data reader's columns; ServiceSchema holds the named commands of a service's
' "<ServiceSchemaName>.daSchema" file beside the program (ServiceSchema.SchemaFolder). It is plain XML:
'   <Schema>
'     <Commands>
'       <Command Name="FindAcUser">
'         <Parameters><Parameter Name="AcUserID" DataType="String"/></Parameters>   (optional)
'         <SQL>SELECT ... WHERE AcUserID = @AcUserID</SQL>
'         <SQL ConnectionType="PostgreSQL.NET">...</SQL>   (optional, used for that driver)
'       </Command>
'     </Commands>
'   </Schema>
' Parameters appear in the SQL as @Name. DataType (String, Int32, Int64, Double, Decimal,
' Boolean, DateTime, Guid) converts the value given to the command; without it the value is
' passed as given.
Imports System.IO
Imports System.Xml

Namespace Schema
  Public Class SchemaField
    Public Property Name As String
    Public Property DataType As Type
  End Class

  Public Class SchemaDataTable
    Public Property Name As String
    Public ReadOnly Property Fields As New List(Of SchemaField)
  End Class

  Public NotInheritable Class Schema
    Private Sub New()
    End Sub

    Public Shared Function DeriveDataReaderSchema(reader As IDataReader, tableName As String) As SchemaDataTable
      Dim table As New SchemaDataTable With {.Name = tableName}
      For i As Integer = 0 To reader.FieldCount - 1
        table.Fields.Add(New SchemaField With {.Name = reader.GetName(i), .DataType = reader.GetFieldType(i)})
      Next
      Return table
    End Function
  End Class
End Namespace

Namespace Server
  Public Class SchemaCommand
    Public Property Name As String
    Public ReadOnly Property Statements As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Public ReadOnly Property ParameterTypes As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

    ''' <summary>The SQL for the driver, else the one without ConnectionType.</summary>
    Public Function SqlFor(connectionType As String) As String
      Dim sql As String = Nothing
      If connectionType IsNot Nothing AndAlso Statements.TryGetValue(connectionType, sql) Then Return sql
      If Statements.TryGetValue("", sql) Then Return sql
      Throw New DAException("Command " & Name & " has no SQL for " & connectionType)
    End Function
  End Class

  ''' <summary>The commands of one .daSchema file.</summary>
  Public Class ServiceSchema
    Private Shared ReadOnly FCache As New Dictionary(Of String, ServiceSchema)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly FCommands As New Dictionary(Of String, SchemaCommand)(StringComparer.OrdinalIgnoreCase)
    Private FFileTime As DateTime

    Public ReadOnly Property Name As String
    Public ReadOnly Property FileName As String

    ''' <summary>Folder of the .daSchema files: the program's folder unless set.</summary>
    Public Shared Property SchemaFolder As String = AppDomain.CurrentDomain.BaseDirectory

    ''' <summary>The schema file for a name: &lt;SchemaFolder&gt;\&lt;name&gt;.daSchema.</summary>
    Public Shared Function SchemaFile(schemaName As String) As String
      Return Path.Combine(SchemaFolder, schemaName & ".daSchema")
    End Function

    ''' <summary>The loaded schema; read again when the file changed.</summary>
    Public Shared Function ForName(schemaName As String) As ServiceSchema
      If String.IsNullOrEmpty(schemaName) Then Throw New DAException("The service has no ServiceSchemaName.")
      Dim fileName As String = SchemaFile(schemaName)
      If Not File.Exists(fileName) Then Throw New DAException("Schema file " & fileName & " was not found.")
      SyncLock FCache
        Dim cached As ServiceSchema = Nothing
        If FCache.TryGetValue(schemaName, cached) AndAlso cached.FFileTime = File.GetLastWriteTimeUtc(fileName) Then Return cached
        cached = New ServiceSchema(schemaName, fileName)
        FCache(schemaName) = cached
        Return cached
      End SyncLock
    End Function

    Public Sub New(schemaName As String, fileName As String)
      _Name = schemaName
      _FileName = fileName
      FFileTime = File.GetLastWriteTimeUtc(fileName)
      Dim doc As New XmlDocument With {.XmlResolver = Nothing}
      doc.Load(fileName)
      For Each node As XmlElement In doc.SelectNodes("//Commands/Command")
        Dim cmd As New SchemaCommand With {.Name = node.GetAttribute("Name")}
        For Each sql As XmlElement In node.SelectNodes("SQL")
          cmd.Statements(sql.GetAttribute("ConnectionType")) = sql.InnerText
        Next
        For Each p As XmlElement In node.SelectNodes("Parameters/Parameter")
          cmd.ParameterTypes(p.GetAttribute("Name")) = p.GetAttribute("DataType")
        Next
        FCommands(cmd.Name) = cmd
      Next
    End Sub

    Public ReadOnly Property CommandNames As String()
      Get
        Return FCommands.Keys.ToArray()
      End Get
    End Property

    Public Function FindCommand(commandName As String) As SchemaCommand
      Dim cmd As SchemaCommand = Nothing
      If Not FCommands.TryGetValue(commandName, cmd) Then Throw New DAException("Command " & commandName & " is not in schema " & Name)
      Return cmd
    End Function

    ''' <summary>The named command on the connection with its parameters set.</summary>
    Public Function NewCommand(connection As IAbstractConnection, commandName As String, parameterNames As String(), parameterValues As Object()) As IDbCommand
      If connection Is Nothing Then Throw New DAException("No connection for command " & commandName)
      Dim definition As SchemaCommand = FindCommand(commandName)
      Dim cmd As IDbCommand = connection.NewCommand(definition.SqlFor(connection.ConnectionType), CommandType.Text)
      For i As Integer = 0 To If(parameterNames Is Nothing, 0, parameterNames.Length) - 1
        Dim p As IDbDataParameter = cmd.CreateParameter()
        p.ParameterName = "@" & parameterNames(i)
        Dim dataType As String = Nothing
        definition.ParameterTypes.TryGetValue(parameterNames(i), dataType)
        p.Value = ConvertValue(If(parameterValues IsNot Nothing AndAlso i < parameterValues.Length, parameterValues(i), Nothing), dataType)
        cmd.Parameters.Add(p)
      Next
      Return cmd
    End Function

    Public Function NewDataReaderCommand(connection As IAbstractConnection, commandName As String, parameterNames As String(), parameterValues As Object()) As IDbCommand
      Return NewCommand(connection, commandName, parameterNames, parameterValues)
    End Function

    Private Shared Function ConvertValue(value As Object, dataType As String) As Object
      If value Is Nothing OrElse value Is DBNull.Value Then Return DBNull.Value
      Dim inv As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
      Select Case If(dataType, "").ToLowerInvariant()
        Case "int32", "integer" : Return Convert.ToInt32(value, inv)
        Case "int64" : Return Convert.ToInt64(value, inv)
        Case "double" : Return Convert.ToDouble(value, inv)
        Case "decimal" : Return Convert.ToDecimal(value, inv)
        Case "boolean" : Return Convert.ToBoolean(value, inv)
        Case "datetime" : Return If(TypeOf value Is String, DateTime.Parse(CStr(value), Globalization.CultureInfo.CurrentCulture), Convert.ToDateTime(value, inv))
        Case "guid" : Return If(TypeOf value Is Guid, value, New Guid(CStr(value)))
        Case "string" : Return Convert.ToString(value, inv)
        Case Else : Return value
      End Select
    End Function
  End Class
End Namespace
