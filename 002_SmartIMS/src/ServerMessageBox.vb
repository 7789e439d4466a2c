' Offers a MessageBox.Show-style call that actually shows a DevExpress XtraMessageBox.
' CreateArguments translates the WinForms button, icon and default-button enums into
' XtraMessageBoxArgs. It hooks StyleDialog to the box's Showing event, which applies one shared
' font to the form and to every nested SimpleButton before display.
Imports DevExpress.XtraEditors

Module ServerMessageBox
  ''' <summary>
  ''' A single font instance is shared by every dialog for the module's lifetime.
  ''' </summary>
  Private ReadOnly DialogFont As Font = New Font("Segoe UI", 10.0F)

  Friend Function Show(text As String, Optional caption As String = "", Optional buttons As MessageBoxButtons = MessageBoxButtons.OK, Optional icon As MessageBoxIcon = MessageBoxIcon.None, Optional defaultButton As MessageBoxDefaultButton = MessageBoxDefaultButton.Button1) As DialogResult
    Return Show(Nothing, text, caption, buttons, icon, defaultButton)
  End Function

  Friend Function Show(owner As IWin32Window, text As String, Optional caption As String = "", Optional buttons As MessageBoxButtons = MessageBoxButtons.OK, Optional icon As MessageBoxIcon = MessageBoxIcon.None, Optional defaultButton As MessageBoxDefaultButton = MessageBoxDefaultButton.Button1) As DialogResult
    Return DevExpress.XtraEditors.XtraMessageBox.Show(CreateArguments(owner, text, caption, buttons, icon, defaultButton))
  End Function

  ''' <summary>
  ''' Packs one call into XtraMessageBox arguments: the buttons as their results, the icon as the
  ''' matching system icon, the default button as its index, and StyleDialog for the font.
  ''' </summary>
  Private Function CreateArguments(owner As IWin32Window, text As String, caption As String, buttons As MessageBoxButtons, icon As MessageBoxIcon, defaultButton As MessageBoxDefaultButton) As XtraMessageBoxArgs
    ' Hand, Stop, Exclamation and Asterisk share numeric values with Error, Warning and
    ' Information, so they map to the same system icons. None, or any other value, leaves the
    ' dialog without an image.
    Dim image As Icon = Nothing
    Select Case icon
      Case MessageBoxIcon.Error
        image = SystemIcons.Error
      Case MessageBoxIcon.Question
        image = SystemIcons.Question
      Case MessageBoxIcon.Warning
        image = SystemIcons.Warning
      Case MessageBoxIcon.Information
        image = SystemIcons.Information
    End Select
    ' Button1, Button2 and Button3 are 0, 256 and 512.
    Dim args As New XtraMessageBoxArgs(owner, text, caption, GetButtons(buttons), image, CInt(defaultButton) \ 256)
    AddHandler args.Showing, AddressOf StyleDialog
    Return args
  End Function

  ''' <summary>
  ''' The array order is the on-screen button order, and the default-button index points into it.
  ''' For example, YesNoCancel with Button3 gives index 2, which is Cancel. Any value outside these
  ''' six cases throws.
  ''' </summary>
  Private Function GetButtons(buttons As MessageBoxButtons) As DialogResult()
    Select Case buttons
      Case MessageBoxButtons.OK
        Return New DialogResult() {DialogResult.OK}
      Case MessageBoxButtons.OKCancel
        Return New DialogResult() {DialogResult.OK, DialogResult.Cancel}
      Case MessageBoxButtons.AbortRetryIgnore
        Return New DialogResult() {DialogResult.Abort, DialogResult.Retry, DialogResult.Ignore}
      Case MessageBoxButtons.YesNoCancel
        Return New DialogResult() {DialogResult.Yes, DialogResult.No, DialogResult.Cancel}
      Case MessageBoxButtons.YesNo
        Return New DialogResult() {DialogResult.Yes, DialogResult.No}
      Case MessageBoxButtons.RetryCancel
        Return New DialogResult() {DialogResult.Retry, DialogResult.Cancel}
      Case Else
        Throw New ArgumentOutOfRangeException("buttons")
    End Select
  End Function

  ''' <summary>
  ''' DirectCast throws if the shown form is not an XtraForm.
  ''' </summary>
  Friend Sub StyleDialog(sender As Object, e As XtraMessageShowingArgs)
    DirectCast(e.Form, XtraForm).Font = DialogFont
    StyleDialogButtons(e.Form)
  End Sub

  ''' <summary>
  ''' This walks the whole control tree depth-first, so buttons nested inside panels are reached.
  ''' UseFont must be set to True, or the button ignores the assigned appearance font.
  ''' </summary>
  Private Sub StyleDialogButtons(root As Control)
    For Each child As Control In root.Controls
      Dim button = TryCast(child, SimpleButton)
      If button IsNot Nothing Then
        button.Appearance.Font = DialogFont
        button.Appearance.Options.UseFont = True
      End If

      StyleDialogButtons(child)
    Next
  End Sub
End Module
