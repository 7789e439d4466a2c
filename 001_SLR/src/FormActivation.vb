''' <summary>
''' Product activation: online, by a licence request, or from a licence file; opens the cover
''' activation. Each request goes to the licence server through the agent.
''' </summary>
Public Class FormActivation
  Inherits Form

  Private ReadOnly FAgent As SmartLicenseAgent
  Private ReadOnly FManager As SmartLicenseManager
  Friend WithEvents lblProductActivation As New Label With {.Name = "lblProductActivation", .Text = "Product Activation", .AutoSize = True, .Location = New Point(64, 12)}
  Friend WithEvents lblProductSerialKey As New Label With {.Name = "lblProductSerialKey", .AutoSize = True, .Location = New Point(150, 56)}
  Friend WithEvents lblCoverSerialKey As New Label With {.Name = "lblCoverSerialKey", .AutoSize = True, .Location = New Point(150, 80)}
  Friend WithEvents lblCoverExpiry As New Label With {.Name = "lblCoverExpiry", .AutoSize = True, .Location = New Point(150, 104)}
  Friend WithEvents PictureBox1 As New PictureBox With {.Name = "PictureBox1", .Size = New Size(40, 40), .Location = New Point(12, 6)}
  Friend WithEvents txtLicenseFile As New TextBox With {.Name = "txtLicenseFile", .Location = New Point(12, 140), .Width = 330}
  Friend WithEvents btnBrowse As New Button With {.Name = "btnBrowse", .Text = "Browse...", .Location = New Point(350, 138)}
  Friend WithEvents buttonManualAct As New Button With {.Name = "buttonManualAct", .Text = "Activate from File", .Location = New Point(12, 172), .Width = 130}
  Friend WithEvents btnOnlineActivation As New Button With {.Name = "btnOnlineActivation", .Text = "Online Activation", .Location = New Point(150, 172), .Width = 130}
  Friend WithEvents btnRequest As New Button With {.Name = "btnRequest", .Text = "Request License", .Location = New Point(288, 172), .Width = 130}
  Friend WithEvents btnActivateCover As New Button With {.Name = "btnActivateCover", .Text = "Activate Cover", .Location = New Point(12, 210), .Width = 130}
  Friend WithEvents buttonClose As New Button With {.Name = "buttonClose", .Text = "Close", .Location = New Point(344, 210), .DialogResult = DialogResult.Cancel}

  Public Sub New(ByVal objAgent As SmartLicenseAgent, ByVal objManager As SmartLicenseManager)
    FAgent = objAgent
    FManager = objManager
    Text = "Product Activation"
    ClientSize = New Size(440, 250)
    FormBorderStyle = FormBorderStyle.FixedDialog
    StartPosition = FormStartPosition.CenterScreen
    CancelButton = buttonClose
    With objManager.SmartLicInfo
      lblProductSerialKey.Text = If(.ProductIsActivate, .ProductSerialKey, "Not activated")
      lblCoverSerialKey.Text = .CoverSerialKey
      lblCoverExpiry.Text = If(.CoverIsSubscribe, .CoverExpiryDate.ToString("yyyy-MM-dd"), "")
    End With
    Controls.AddRange(New Control() {PictureBox1, lblProductActivation, lblProductSerialKey, lblCoverSerialKey, lblCoverExpiry,
                                     txtLicenseFile, btnBrowse, buttonManualAct, btnOnlineActivation, btnRequest, btnActivateCover, buttonClose})
  End Sub

  Private Sub btnBrowse_Click(sender As Object, e As EventArgs) Handles btnBrowse.Click
    Using objDialog As New OpenFileDialog With {.Filter = "License File (*.lic)|*.lic|All Files (*.*)|*.*"}
      If objDialog.ShowDialog(Me) = DialogResult.OK Then txtLicenseFile.Text = objDialog.FileName
    End Using
  End Sub

  Private Sub buttonManualAct_Click(sender As Object, e As EventArgs) Handles buttonManualAct.Click
    If Not IO.File.Exists(txtLicenseFile.Text) Then
      MessageBox.Show("Please select the license file.", Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    ElseIf FAgent.Ask(FManager, "ActivateLicenseFile", FManager.ModuleName, IO.File.ReadAllText(txtLicenseFile.Text)) Then
      Close()
    End If
  End Sub

  Private Sub btnOnlineActivation_Click(sender As Object, e As EventArgs) Handles btnOnlineActivation.Click
    If FAgent.Ask(FManager, "ActivateOnline", FManager.ModuleName, Environment.MachineName) Then Close()
  End Sub

  Private Sub btnRequest_Click(sender As Object, e As EventArgs) Handles btnRequest.Click
    FAgent.Ask(FManager, "RequestLicense", FManager.ModuleName, Environment.MachineName)
  End Sub

  Private Sub btnActivateCover_Click(sender As Object, e As EventArgs) Handles btnActivateCover.Click
    Using objForm As New FormCoverActivation(FAgent, FManager)
      objForm.ShowDialog(Me)
    End Using
  End Sub

End Class
