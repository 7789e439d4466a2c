''' <summary>
''' Serialized keys are these property names, so renaming them changes the keys sent.
''' </summary>
Public Class SmartMagento_AdminAPI_GetToken_Params
    Public Property username As String
    Public Property password As String
End Class
