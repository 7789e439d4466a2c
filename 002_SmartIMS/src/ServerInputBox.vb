''' <summary>
''' A styled replacement for InputBox: a prompt, one text field and OK/Cancel. Like InputBox it
''' returns the text on OK and an empty string on Cancel or close.
''' </summary>
Friend NotInheritable Class ServerInputBox

    ''' <summary>
    ''' The private constructor leaves Show as the only entry point.
    ''' </summary>
    Private Sub New()
    End Sub

    Friend Shared Function Show(prompt As String, title As String, defaultResponse As String) As String
        Using form As New DevExpress.XtraEditors.XtraForm() With {
                .Text = title,
                .FormBorderStyle = FormBorderStyle.FixedDialog,
                .StartPosition = FormStartPosition.CenterScreen,
                .MinimizeBox = False,
                .MaximizeBox = False,
                .ShowInTaskbar = False,
                .ClientSize = New Size(420, 150),
                .Font = New Font("Segoe UI", 9.0!)
            }
            Dim layout = ServerPresentation.Table(1)
            layout.RowCount = 3
            layout.Padding = New Padding(12, 10, 12, 8)
            ' Row 0 takes all the height left after the fixed rows, 30 px for the text box and 40
            ' px for the buttons. In the 150 px client with 18 px of vertical padding, the prompt
            ' gets 150 − 18 − 70 = 62 px.
            layout.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
            layout.RowStyles.Add(New RowStyle(SizeType.Absolute, 30))
            layout.RowStyles.Add(New RowStyle(SizeType.Absolute, 40))
            layout.Controls.Add(ServerPresentation.Label(prompt), 0, 0)

            Dim answer As New DevExpress.XtraEditors.TextEdit() With {.Name = "txtResponse", .Dock = DockStyle.Fill, .Text = defaultResponse}
            layout.Controls.Add(answer, 0, 1)

            ' RightToLeft flow puts the first added control at the right edge, so Cancel ends up
            ' to the right of OK.
            Dim footer As New FlowLayoutPanel() With {.Dock = DockStyle.Fill, .FlowDirection = FlowDirection.RightToLeft, .Margin = Padding.Empty, .Tag = "WindowSurface"}
            Dim cancelButton As New DevExpress.XtraEditors.SimpleButton() With {.Name = "btnCancel", .Text = "Cancel", .Width = 90, .DialogResult = DialogResult.Cancel}
            Dim okButton As New DevExpress.XtraEditors.SimpleButton() With {.Name = "btnOK", .Text = "OK", .Width = 90, .DialogResult = DialogResult.OK}
            footer.Controls.Add(cancelButton)
            footer.Controls.Add(okButton)
            layout.Controls.Add(footer, 0, 2)

            form.Controls.Add(layout)
            ' Enter presses OK and Escape presses Cancel; both buttons close the modal dialog
            ' through their DialogResult.
            form.AcceptButton = okButton
            form.CancelButton = cancelButton
            ' Styling runs after every control is added, since ApplyTo walks the control tree as
            ' it stands at the call.
            ServerUiStyle.ApplyTo(form)

            ' Anything but OK, including closing the window, returns an empty string, so a caller
            ' sees Cancel and an emptied field alike.
            If form.ShowDialog() = DialogResult.OK Then
                Return answer.Text
            End If
            Return String.Empty
        End Using
    End Function
End Class
