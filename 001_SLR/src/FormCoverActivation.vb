''' <summary>
''' Cover activation: online with the cover serial key and security code, or from a licence file.
''' Each request goes to the licence server through the agent.
''' </summary>
Public Class FormCoverActivation
  Inherits Form

  Private ReadOnly FAgent As SmartLicenseAgent
  Private ReadOnly FManager As SmartLicenseManager
  Friend WithEvents lblProductActivation As New Label With {.Name = "lblProductActivation", .Text = "Cover Activation", .AutoSize = True, .Location = New Point(64, 12)}
  Friend WithEvents lblProductSerialKey As New Label With {.Name = "lblProductSerialKey", .AutoSize = True, .Location = New Point(150, 56)}
  Friend WithEvents lblCoverSerialKey As New Label With {.Name = "lblCoverSerialKey", .AutoSize = True, .Location = New Point(150, 80)}
  Friend WithEvents lblCoverExpiry As New Label With {.Name = "lblCoverExpiry", .AutoSize = True, .Location = New Point(150, 104)}
  Friend WithEvents PictureBox1 As New PictureBox With {.Name = "PictureBox1", .Size = New Size(40, 40), .Location = New Point(12, 6)}
  Friend WithEvents TabControl1 As New TabControl With {.Name = "TabControl1", .Location = New Point(12, 130), .Size = New Size(416, 110)}
  Friend WithEvents TabPage1 As New TabPage With {.Name = "TabPage1", .Text = "Online"}
  Friend WithEvents TabPage2 As New TabPage With {.Name = "TabPage2", .Text = "Offline"}
  Friend WithEvents txtCoverSerialKey As New TextBox With {.Name = "txtCoverSerialKey", .Location = New Point(8, 8), .Width = 390}
  Friend WithEvents txtCoverSecurityCode As New TextBox With {.Name = "txtCoverSecurityCode", .Location = New Point(8, 40), .Width = 250}
  Friend WithEvents btnOnlineActivation As New Button With {.Name = "btnOnlineActivation", .Text = "Activate", .Location = New Point(270, 38), .Width = 128}
  Friend WithEvents txtLicenseFile As New TextBox With {.Name = "txtLicenseFile", .Location = New Point(8, 8), .Width = 390}
  Friend WithEvents btnBrowse As New Button With {.Name = "btnBrowse", .Text = "Browse...", .Location = New Point(160, 38), .Width = 100}
  Friend WithEvents btnOfflineActivation As New Button With {.Name = "btnOfflineActivation", .Text = "Activate", .Location = New Point(270, 38), .Width = 128}
  Friend WithEvents buttonClose As New Button With {.Name = "buttonClose", .Text = "Close", .Location = New Point(344, 250), .DialogResult = DialogResult.Cancel}

  Public Sub New(ByVal objAgent As SmartLicenseAgent, ByVal objManager As SmartLicenseManager)
    FAgent = objAgent
    FManager = objManager
    Text = "Cover Activation"
    ClientSize = New Size(440, 284)
    FormBorderStyle = FormBorderStyle.FixedDialog
    StartPosition = FormStartPosition.CenterScreen
    CancelButton = buttonClose
    With objManager.SmartLicInfo
      lblProductSerialKey.Text = If(.ProductIsActivate, .ProductSerialKey, "Not activated")
      lblCoverSerialKey.Text = .CoverSerialKey
      lblCoverExpiry.Text = If(.CoverIsSubscribe, .CoverExpiryDate.ToString("yyyy-MM-dd"), "")
    End With
    TabPage1.Controls.AddRange(New Control() {txtCoverSerialKey, txtCoverSecurityCode, btnOnlineActivation})
    TabPage2.Controls.AddRange(New Control() {txtLicenseFile, btnBrowse, btnOfflineActivation})
    TabControl1.TabPages.AddRange(New TabPage() {TabPage1, TabPage2})
    Controls.AddRange(New Control() {PictureBox1, lblProductActivation, lblProductSerialKey, lblCoverSerialKey, lblCoverExpiry, TabControl1, buttonClose})
  End Sub

  Private Sub btnOnlineActivation_Click(sender As Object, e As EventArgs) Handles btnOnlineActivation.Click
    If txtCoverSerialKey.Text.Trim = "" OrElse txtCoverSecurityCode.Text.Trim = "" Then
      MessageBox.Show("Please key in the cover serial key and the security code.", Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    ElseIf FAgent.Ask(FManager, "ActivateCover", FManager.ModuleName, txtCoverSerialKey.Text.Trim, txtCoverSecurityCode.Text.Trim) Then
      Close()
    End If
  End Sub

  Private Sub btnBrowse_Click(sender As Object, e As EventArgs) Handles btnBrowse.Click
    Using objDialog As New OpenFileDialog With {.Filter = "License File (*.lic)|*.lic|All Files (*.*)|*.*"}
      If objDialog.ShowDialog(Me) = DialogResult.OK Then txtLicenseFile.Text = objDialog.FileName
    End Using
  End Sub

  Private Sub btnOfflineActivation_Click(sender As Object, e As EventArgs) Handles btnOfflineActivation.Click
    If Not IO.File.Exists(txtLicenseFile.Text) Then
      MessageBox.Show("Please select the license file.", Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    ElseIf FAgent.Ask(FManager, "ActivateCoverFile", FManager.ModuleName, IO.File.ReadAllText(txtLicenseFile.Text)) Then
      Close()
    End If
  End Sub

End Class
