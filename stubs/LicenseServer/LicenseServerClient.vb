''' <summary>
''' Stand-in for the licence server that SLR's SmartLicenseAgent asks. The real server is outside
''' code and is not on these machines: this one refuses every request, so no licence is ever
''' confirmed, registered or deactivated, and no server date or cover date is given out.
''' </summary>
Public Class LicenseServerClient

  Public Const RefusalMessage As String = "The license server refused the request: this machine has no license service."

  ''' <summary>
  ''' Sends one request (its name and values) and returns the server's reply.
  ''' </summary>
  Public Function Send(ByVal requestName As String, ByVal ParamArray values() As String) As LicenseServerReply
    Return New LicenseServerReply(False, RefusalMessage)
  End Function

End Class

Public Class LicenseServerReply
  Public ReadOnly Accepted As Boolean
  Public ReadOnly Message As String

  Public Sub New(ByVal accepted As Boolean, ByVal message As String)
    Me.Accepted = accepted
    Me.Message = message
  End Sub
End Class
