Imports System.IO
Imports System.Xml.Serialization

''' <summary>
''' Looks up the licence of a module in the local licence store: one XML file per module,
''' &lt;CommonApplicationData&gt;\EldeNix\License\&lt;module&gt;.lic, holding a SmartLicInfo. A licence
''' found there counts only when the licence server confirms its key; until then SmartLicInfo is
''' the state of a product that is not activated.
''' </summary>
Public Class SmartLicenseManager

  Public Property SmartLicInfo As New SmartLicInfo
  Friend Property ModuleName As String = ""

  Public Shared Function LicenseFile(ByVal strModuleName As String) As String
    Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "EldeNix", "License", strModuleName & ".lic")
  End Function

  Public Function FindLicenseByName(ByVal strModuleName As String, ByVal strCompanyRemark As String) As Boolean
    Return Find(strModuleName, strCompanyRemark, "", False)
  End Function

  ''' <summary>
  ''' Sends no company remark to the licence server.
  ''' </summary>
  Public Function FindLicenseByNameReadOnly(ByVal strModuleName As String) As Boolean
    Return Find(strModuleName, "", "", False)
  End Function

  Public Function FindLicenseByNameSkipDate(ByVal strModuleName As String, ByVal strCompanyRemark As String) As Boolean
    Return Find(strModuleName, strCompanyRemark, "", True)
  End Function

  Public Function FindLicenseByNameBindSerialKey(ByVal strModuleName As String, ByVal strCompanyRemark As String, ByVal strBindSerialKey As String) As Boolean
    Return Find(strModuleName, strCompanyRemark, strBindSerialKey, False)
  End Function

  Public Function FindLicenseByNameSkipDateBindSerialKey(ByVal strModuleName As String, ByVal strCompanyRemark As String, ByVal strBindSerialKey As String) As Boolean
    Return Find(strModuleName, strCompanyRemark, strBindSerialKey, True)
  End Function

  ''' <summary>
  ''' The date check refuses a licence when the clock stands before its activation date; the
  ''' skip-date forms leave it out. A bound serial key must equal the licence's product serial key.
  ''' </summary>
  Private Function Find(ByVal strModuleName As String, ByVal strCompanyRemark As String, ByVal strBindSerialKey As String, ByVal blnSkipDate As Boolean) As Boolean
    ModuleName = strModuleName
    SmartLicInfo = New SmartLicInfo
    Dim strFile = LicenseFile(strModuleName)
    If Not File.Exists(strFile) Then Return False

    Dim objFound As SmartLicInfo
    Using objStream = New FileStream(strFile, FileMode.Open, FileAccess.Read, FileShare.Read)
      objFound = CType(New XmlSerializer(GetType(SmartLicInfo)).Deserialize(objStream), SmartLicInfo)
    End Using
    If strBindSerialKey <> "" AndAlso objFound.ProductSerialKey <> strBindSerialKey Then Return False
    If Not blnSkipDate AndAlso Now.Date < objFound.ProductActivationDate.Date Then Return False

    Dim objReply = New LicenseServer.LicenseServerClient().Send("ConfirmLicense", strModuleName, objFound.ProductLicenseKey, objFound.ProductSignatureID, strCompanyRemark)
    If Not objReply.Accepted Then Return False
    SmartLicInfo = objFound
    Return objFound.ProductIsActivate
  End Function

End Class
