Imports System.Xml.Serialization
Imports System.IO
Imports System.Xml
Imports System.Text

''' <summary>
''' Shared helpers for converting objects to and from XML text through UTF-8 byte arrays.
''' </summary>
Public Class GenericXmlSerializer

    ''' <summary>
    ''' Convert the UTF-8 byte array to a string.
    ''' </summary>
    ''' <param name="characters">
    ''' The byte array of UTF-8 characters.
    ''' </param>
    ''' <returns>
    ''' The System.String from the byte array.
    ''' </returns>
    Public Shared Function UTF8ByteArrayToString(ByVal characters() As Byte) As String

        Dim encoding As New UTF8Encoding
        Dim constructedString As String = encoding.GetString(characters)
        Return (constructedString)

    End Function

    ''' <summary>
    ''' Convert the String to a UTF-8 byte array.
    ''' </summary>
    ''' <param name="pXmlString">
    ''' The String to be converted into the UTF-8 byte array.
    ''' </param>
    ''' <returns>
    ''' The UTF-8 encoded byte array.
    ''' </returns>
    Public Shared Function StringToUTF8ByteArray(ByVal pXmlString As String) As Byte()

        Dim encoding As New UTF8Encoding
        Dim byteArray() As Byte = encoding.GetBytes(pXmlString)
        Return byteArray

    End Function

    ''' <summary>
    ''' Serializes an object of type T to a String.
    ''' </summary>
    ''' <typeparam name="T">
    ''' The type of object that should be serialized.
    ''' </typeparam>
    ''' <param name="obj">
    ''' An instance of an object of type T.
    ''' </param>
    ''' <returns>
    ''' The serialized string or String.Empty if the 
    ''' serialization fails.
    ''' </returns>
    ''' <remarks>
    ''' This function stores the serialized string in 
    ''' UTF-8 format.
    ''' </remarks>
    Public Shared Function SerializeObject(Of T)(ByVal obj As T) As String

        Dim outputString As String
        Try

            Dim memoryStream As New MemoryStream

            Dim xmlSerializer As XmlSerializer = New XmlSerializer(GetType(T))
            Dim xmlTextWriter As XmlTextWriter = New XmlTextWriter(memoryStream, New UTF8Encoding(False))
            xmlSerializer.Serialize(xmlTextWriter, obj)

            ' BaseStream is the same MemoryStream the writer was created on.
            memoryStream = CType(xmlTextWriter.BaseStream, MemoryStream)
            ' ToArray copies the whole buffer regardless of the stream position, so no rewind is
            ' needed before reading.
            outputString = GenericXmlSerializer.UTF8ByteArrayToString(memoryStream.ToArray)
            memoryStream.Dispose()

        Catch ex As Exception

            ' Any serialization failure returns an empty string instead of throwing, so callers
            ' must check for String.Empty.
            outputString = String.Empty

        End Try

        Return outputString

    End Function

    ''' <summary>
    ''' Unlike SerializeObject, any failure here propagates to the caller, including a Nothing input
    ''' that fails at the byte conversion.
    ''' </summary>
    Public Shared Function DeserializeObject(Of T)(ByVal xml As String) As T
        Dim ser As New XmlSerializer(GetType(T))
        Dim ms As New MemoryStream(GenericXmlSerializer.StringToUTF8ByteArray(xml))
        Dim result As T = CType(ser.Deserialize(ms), T)
        ms.Dispose()
        Return result
    End Function

End Class
