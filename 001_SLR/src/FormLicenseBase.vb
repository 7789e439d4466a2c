''' <summary>
''' What the product and cover activation dialogs share: the licence summary, the licence file
''' box with its Browse button, and Close.
''' </summary>
Public Class FormLicenseBase
  Inherits Form

  ''' <summary>
  ''' Both are set once in the constructor and shared with the derived dialogs, which pass them to
  ''' every Ask call.
  ''' </summary>
  Protected ReadOnly FAgent As SmartLicenseAgent
  Protected ReadOnly FManager As SmartLicenseManager
  Friend WithEvents lblProductActivation As New Label With {.Name = "lblProductActivation", .AutoSize = True, .Location = New Point(64, 12)}
  Friend WithEvents lblProductSerialKey As New Label With {.Name = "lblProductSerialKey", .AutoSize = True, .Location = New Point(150, 56)}
  Friend WithEvents lblCoverSerialKey As New Label With {.Name = "lblCoverSerialKey", .AutoSize = True, .Location = New Point(150, 80)}
  Friend WithEvents lblCoverExpiry As New Label With {.Name = "lblCoverExpiry", .AutoSize = True, .Location = New Point(150, 104)}
  Friend WithEvents PictureBox1 As New PictureBox With {.Name = "PictureBox1", .Size = New Size(40, 40), .Location = New Point(12, 6)}
  Friend WithEvents txtLicenseFile As New TextBox With {.Name = "txtLicenseFile"}
  Friend WithEvents btnBrowse As New Button With {.Name = "btnBrowse", .Text = "Browse..."}
  ''' <summary>
  ''' With DialogResult set to Cancel and CancelButton pointing here, a click or Escape closes a
  ''' modal dialog without any Click handler.
  ''' </summary>
  Friend WithEvents buttonClose As New Button With {.Name = "buttonClose", .Text = "Close", .DialogResult = DialogResult.Cancel}

  Protected Sub New(ByVal strTitle As String, ByVal objAgent As SmartLicenseAgent, ByVal objManager As SmartLicenseManager)
    FAgent = objAgent
    FManager = objManager
    Text = strTitle
    lblProductActivation.Text = strTitle
    FormBorderStyle = FormBorderStyle.FixedDialog
    StartPosition = FormStartPosition.CenterScreen
    CancelButton = buttonClose
    ' The summary labels are filled once, from the manager's SmartLicInfo at construction, and do
    ' not refresh after an activation. A new instance shows "Not activated", a blank cover key and
    ' no expiry.
    With objManager.SmartLicInfo
      lblProductSerialKey.Text = If(.ProductIsActivate, .ProductSerialKey, "Not activated")
      lblCoverSerialKey.Text = .CoverSerialKey
      lblCoverExpiry.Text = If(.CoverIsSubscribe, .CoverExpiryDate.ToString("yyyy-MM-dd"), "")
    End With
    Controls.AddRange(New Control() {PictureBox1, lblProductActivation, lblProductSerialKey, lblCoverSerialKey, lblCoverExpiry, buttonClose})
  End Sub

  Private Sub btnBrowse_Click(sender As Object, e As EventArgs) Handles btnBrowse.Click
    Using objDialog As New OpenFileDialog With {.Filter = "License File (*.lic)|*.lic|All Files (*.*)|*.*"}
      ' Cancelling the file dialog keeps whatever path was typed or chosen before.
      If objDialog.ShowDialog(Me) = DialogResult.OK Then txtLicenseFile.Text = objDialog.FileName
    End Using
  End Sub

  ''' <summary>Sends the chosen licence file to the licence server; an accepted one closes the dialog.</summary>
  Protected Sub ActivateFromFile(ByVal strRequest As String)
    ' A blank or missing path fails File.Exists, so the warning appears and nothing is sent.
    If Not IO.File.Exists(txtLicenseFile.Text) Then
      MessageBox.Show("Please select the license file.", Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    ElseIf FAgent.Ask(FManager, strRequest, FManager.ModuleName, IO.File.ReadAllText(txtLicenseFile.Text)) Then
      Close()
    End If
  End Sub

End Class
