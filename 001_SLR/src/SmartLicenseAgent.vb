Imports System.Globalization
Imports System.IO

''' <summary>
''' Carries every licence request to the licence server and shows the server's answer. Registering
''' opens the activation dialog, or the cover dialog when the product is already activated.
''' </summary>
Public Class SmartLicenseAgent

  Public Const ServerCaption As String = "License Server"
  Private ReadOnly FServer As New LicenseServer.LicenseServerClient

  Public Function IsLicenseKeyValid(ByVal strLicenseKey As String, ByVal strSignatureID As String) As Boolean
    Return FServer.Send("IsLicenseKeyValid", strLicenseKey, strSignatureID).Accepted
  End Function

  Public Sub RegisterLicense(ByVal objManager As SmartLicenseManager)
    Using objForm As Form = If(objManager.SmartLicInfo.ProductIsActivate, CType(New FormCoverActivation(Me, objManager), Form), New FormActivation(Me, objManager))
      objForm.ShowDialog()
    End Using
  End Sub

  Public Sub DeactivateLicense(ByVal objManager As SmartLicenseManager)
    If Ask(objManager, "DeactivateLicense", objManager.SmartLicInfo.ProductSerialKey, objManager.SmartLicInfo.ProductLicenseKey) Then
      File.Delete(SmartLicenseManager.LicenseFile(objManager.ModuleName))
    End If
  End Sub

  Public Function GetServerDateTime() As Date
    Dim objReply = FServer.Send("GetServerDateTime")
    If Not objReply.Accepted Then Throw New InvalidOperationException(objReply.Message)
    Return Date.Parse(objReply.Message, CultureInfo.InvariantCulture)
  End Function

  Public Function CheckIsCoverDateValid(ByVal strCoverSerialKey As String) As Boolean
    Return FServer.Send("CheckIsCoverDateValid", strCoverSerialKey).Accepted
  End Function

  ''' <summary>
  ''' Sends a request of the activation dialogs and shows the server's message. An accepted
  ''' activation carries the licence, which goes into the licence store.
  ''' </summary>
  Friend Function Ask(ByVal objManager As SmartLicenseManager, ByVal strRequest As String, ByVal ParamArray strValues() As String) As Boolean
    Dim objReply = FServer.Send(strRequest, strValues)
    If objReply.Accepted AndAlso strRequest.StartsWith("Activate") Then
      Dim strFile = SmartLicenseManager.LicenseFile(objManager.ModuleName)
      Directory.CreateDirectory(Path.GetDirectoryName(strFile))
      File.WriteAllText(strFile, objReply.Message)
    End If
    MessageBox.Show(objReply.Message, ServerCaption, MessageBoxButtons.OK, If(objReply.Accepted, MessageBoxIcon.Information, MessageBoxIcon.Exclamation))
    Return objReply.Accepted
  End Function

End Class
