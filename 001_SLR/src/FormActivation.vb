''' <summary>
''' Product activation: online, by a licence request, or from a licence file; opens the cover
''' activation. Each request goes to the licence server through the agent.
''' </summary>
Public Class FormActivation
  Inherits FormLicenseBase

  Friend WithEvents buttonManualAct As New Button With {.Name = "buttonManualAct", .Text = "Activate File", .Location = New Point(12, 172), .Width = 130}
  Friend WithEvents btnOnlineActivation As New Button With {.Name = "btnOnlineActivation", .Text = "Online Activation", .Location = New Point(150, 172), .Width = 130}
  Friend WithEvents btnRequest As New Button With {.Name = "btnRequest", .Text = "Request License", .Location = New Point(288, 172), .Width = 130}
  Friend WithEvents btnActivateCover As New Button With {.Name = "btnActivateCover", .Text = "Activate Cover", .Location = New Point(12, 210), .Width = 130}

  Public Sub New(ByVal objAgent As SmartLicenseAgent, ByVal objManager As SmartLicenseManager)
    MyBase.New("Product Activation", objAgent, objManager)
    ClientSize = New Size(440, 290)
    ' SetBounds with Location Or Width leaves the text box height alone, so the 0 passed as height
    ' is ignored.
    txtLicenseFile.SetBounds(12, 140, 330, 0, BoundsSpecified.Location Or BoundsSpecified.Width)
    btnBrowse.Location = New Point(350, 138)
    buttonClose.Location = New Point(344, 210)
    ' The licence file box and Browse button are created by the base form but added only by the
    ' derived dialog, so this AddRange is what makes them appear here.
    Controls.AddRange(New Control() {txtLicenseFile, btnBrowse, buttonManualAct, btnOnlineActivation, btnRequest, btnActivateCover})
  End Sub

  Private Sub buttonManualAct_Click(sender As Object, e As EventArgs) Handles buttonManualAct.Click
    ActivateFromFile("ActivateLicenseFile")
  End Sub

  Private Sub btnOnlineActivation_Click(sender As Object, e As EventArgs) Handles btnOnlineActivation.Click
    ' Online activation identifies this computer by its machine name. The dialog closes only on
    ' acceptance, after Ask has saved the reply as the licence and shown the message.
    If FAgent.Ask(FManager, "ActivateOnline", FManager.ModuleName, Environment.MachineName) Then Close()
  End Sub

  Private Sub btnRequest_Click(sender As Object, e As EventArgs) Handles btnRequest.Click
    ' A licence request keeps the dialog open whatever the answer. Its name does not start with
    ' Activate, so Ask writes no licence file for it.
    FAgent.Ask(FManager, "RequestLicense", FManager.ModuleName, Environment.MachineName)
  End Sub

  Private Sub btnActivateCover_Click(sender As Object, e As EventArgs) Handles btnActivateCover.Click
    Using objForm As New FormCoverActivation(FAgent, FManager)
      objForm.ShowDialog(Me)
    End Using
  End Sub

End Class
