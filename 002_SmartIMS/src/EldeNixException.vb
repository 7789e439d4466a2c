' Defines the application's exception type, whose constructors only pass the message, inner
' exception and serialization data on to Exception, plus a factory that builds the message with
' String.Format.
Imports System.Runtime.Serialization

<Serializable()> _
Public Class EldeNixException
    Inherits Exception
    Public Sub New(ByVal sMessage As String)
        MyBase.New(sMessage)
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal sMessage As String, ByVal e As Exception)
        MyBase.New(sMessage, e)
    End Sub

    ''' <summary>
    ''' This protected constructor lets the Serializable type be rebuilt from serialized data.
    ''' </summary>
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Shared Function CreateFmt(ByVal sFmt As String, ByVal ParamArray args() As Object) As EldeNixException
        Return New EldeNixException(String.Format(sFmt, args))
    End Function
End Class
