''' <summary>
''' Cover activation: online with the cover serial key and security code, or from a licence file.
''' Each request goes to the licence server through the agent.
''' </summary>
Public Class FormCoverActivation
  Inherits FormLicenseBase

  Friend WithEvents TabControl1 As New TabControl With {.Name = "TabControl1", .Location = New Point(12, 130), .Size = New Size(416, 110)}
  Friend WithEvents TabPage1 As New TabPage With {.Name = "TabPage1", .Text = "Online"}
  Friend WithEvents TabPage2 As New TabPage With {.Name = "TabPage2", .Text = "Offline"}
  Friend WithEvents txtCoverSerialKey As New TextBox With {.Name = "txtCoverSerialKey", .Location = New Point(8, 8), .Width = 390}
  Friend WithEvents txtCoverSecurityCode As New TextBox With {.Name = "txtCoverSecurityCode", .Location = New Point(8, 40), .Width = 250}
  Friend WithEvents btnOnlineActivation As New Button With {.Name = "btnOnlineActivation", .Text = "Activate", .Location = New Point(270, 38), .Width = 128}
  ''' <summary>
  ''' Both Activate buttons share one location because each sits on a different tab page.
  ''' </summary>
  Friend WithEvents btnOfflineActivation As New Button With {.Name = "btnOfflineActivation", .Text = "Activate", .Location = New Point(270, 38), .Width = 128}

  Public Sub New(ByVal objAgent As SmartLicenseAgent, ByVal objManager As SmartLicenseManager)
    MyBase.New("Cover Activation", objAgent, objManager)
    ClientSize = New Size(440, 350)
    ' These coordinates are relative to the Offline tab page that receives the base form's file
    ' box and Browse button. Heights are kept because only Location and Width are specified.
    txtLicenseFile.SetBounds(8, 8, 390, 0, BoundsSpecified.Location Or BoundsSpecified.Width)
    btnBrowse.SetBounds(160, 38, 100, 0, BoundsSpecified.Location Or BoundsSpecified.Width)
    buttonClose.Location = New Point(344, 250)
    TabPage1.Controls.AddRange(New Control() {txtCoverSerialKey, txtCoverSecurityCode, btnOnlineActivation})
    TabPage2.Controls.AddRange(New Control() {txtLicenseFile, btnBrowse, btnOfflineActivation})
    TabControl1.TabPages.AddRange(New TabPage() {TabPage1, TabPage2})
    Controls.Add(TabControl1)
  End Sub

  Private Sub btnOnlineActivation_Click(sender As Object, e As EventArgs) Handles btnOnlineActivation.Click
    ' Both values are trimmed before the emptiness test and before sending, so entries of only
    ' spaces are refused here with a warning and never reach the server.
    If txtCoverSerialKey.Text.Trim = "" OrElse txtCoverSecurityCode.Text.Trim = "" Then
      MessageBox.Show("Please key in the cover serial key and the security code.", Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    ElseIf FAgent.Ask(FManager, "ActivateCover", FManager.ModuleName, txtCoverSerialKey.Text.Trim, txtCoverSecurityCode.Text.Trim) Then
      Close()
    End If
  End Sub

  Private Sub btnOfflineActivation_Click(sender As Object, e As EventArgs) Handles btnOfflineActivation.Click
    ' Offline activation reads the chosen file and sends its whole text as the ActivateCoverFile
    ' request.
    ActivateFromFile("ActivateCoverFile")
  End Sub

End Class
