
''' <summary>
''' The licence reader as the server calls it: no licence exists on these machines and the licence
''' server refuses every request.
''' </summary>
Public Class LicenseReaderTests

  <Fact>
  Public Sub FindWithoutLicenceLeavesProductNotActivated()
    Dim objReader As New SLR.SmartLicenseReader()
    ' Each search is followed by a ProductIsActivate check, so neither the plain search nor the
    ' search bound to a serial key may leave the reader marked as activated when no licence
    ' exists.
    Assert.False(objReader.FindLicenseByName("DynaMod", "Main" & vbCrLf))
    Assert.False(objReader.ProductIsActivate())
    Assert.False(objReader.FindLicenseByNameBindSerialKey("DynaMod", "Main" & vbCrLf, "KEY"))
    Assert.False(objReader.ProductIsActivate())
    Assert.Null(objReader.CompanyInfo())
  End Sub

  ''' <summary>
  ''' Writes a licence into the store for a test module; it stays unconfirmed by the server.
  ''' </summary>
  Private Shared Function StoreLicence() As String
    ' The path comes from the licence manager for the test module's name, so the reader below
    ' looks in the same place; on a fresh machine the folder may not exist yet, which is why it is
    ' created first.
    Dim strFile = SLR.SmartLicenseManager.LicenseFile("SLRTestModule")
    Directory.CreateDirectory(Path.GetDirectoryName(strFile))
    ' The stored record itself claims activation and carries both keys, so a reader that trusted
    ' the file alone would report the product activated.
    Dim objStored As New SLR.SmartLicInfo With {.ProductIsActivate = True, .ProductSerialKey = "SERIAL", .ProductLicenseKey = "LICENSE"}
    Using objStream = File.Create(strFile)
      Call New Xml.Serialization.XmlSerializer(GetType(SLR.SmartLicInfo)).Serialize(objStream, objStored)
    End Using
    Return strFile
  End Function

  <Fact>
  Public Sub StoredLicenceCountsOnlyWhenTheServerConfirmsIt()
    Dim strFile = StoreLicence()
    Try
      Dim objReader As New SLR.SmartLicenseReader()
      ' The stored file says activated, yet the search answers false and the serial key reads
      ' empty, because the server refuses the confirmation.
      Assert.False(objReader.FindLicenseByNameSkipDate("SLRTestModule", ""))
      Assert.False(objReader.ProductIsActivate())
      Assert.Equal("", objReader.ProductSerialKey())
    Finally
      ' Finally removes the file even when an assertion fails, so later tests again find no
      ' licence on the machine.
      File.Delete(strFile)
    End Try
  End Sub

  <Fact>
  Public Sub RegistrationIsRefusedByTheLicenceServer()
    Ui.Run(Sub()
      Dim objReader As New SLR.SmartLicenseReader()
      objReader.FindLicenseByName("DynaMod")
      Using objDialogs As New Dialogs
        ' The steps are queued in the order the forms appear: the online activation button, then
        ' the server's message, then the activation form's close button; the Dialogs timer answers
        ' each step while AgentRegisterLicense blocks in its modal forms.
        objDialogs.Answer(Function(f) TypeOf f Is SLR.FormActivation AndAlso f.Visible, Sub(f) Dialogs.Click(f, "btnOnlineActivation")) _
                  .CloseMessage(SLR.SmartLicenseAgent.ServerCaption) _
                  .Answer(Function(f) TypeOf f Is SLR.FormActivation AndAlso f.Visible, Sub(f) Dialogs.Click(f, "buttonClose"))
        objReader.AgentRegisterLicense()
        ' Zero pending steps shows that each expected form really appeared.
        Assert.Equal(0, objDialogs.Pending)
      End Using
      Assert.False(File.Exists(SLR.SmartLicenseManager.LicenseFile("DynaMod")))
      Assert.False(objReader.FindLicenseByName("DynaMod"))
    End Sub)
  End Sub

  <Fact>
  Public Sub DeactivationIsRefusedByTheLicenceServer()
    Ui.Run(Sub()
      Dim strFile = StoreLicence()
      Try
        Dim objReader As New SLR.SmartLicenseReader()
        objReader.FindLicenseByNameReadOnly("SLRTestModule")
        Using objDialogs As New Dialogs
          objDialogs.CloseMessage(SLR.SmartLicenseAgent.ServerCaption)
          objReader.AgentDeactivateLicense()
          Assert.Equal(0, objDialogs.Pending)
        End Using
        ' The refused deactivation leaves the stored licence file in place.
        Assert.True(File.Exists(strFile))
      Finally
        File.Delete(strFile)
      End Try
    End Sub)
  End Sub

  <Fact>
  Public Sub AgentChecksAnswerFalseAndTheServerDateIsRefused()
    Dim objReader As New SLR.SmartLicenseReader()
    Assert.False(objReader.AgentCheckIsCoverDateValid("COVER-KEY"))
    objReader.FindLicenseByName("DynaMod")
    Assert.False(objReader.AgentIsLicenseKeyValid("LICENSE-KEY"))
    Assert.Throws(Of InvalidOperationException)(Function() objReader.AgentGetServerDateTime())
  End Sub

End Class
