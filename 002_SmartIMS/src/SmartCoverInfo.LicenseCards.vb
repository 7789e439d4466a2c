' Builds license cards on a tab page of this user control. Each AddLicenseCard call moves the
' given fields' editors out of lyMaster into a four-column table inside a ServerCard, then appends
' the card to the page's first control. An activation or subscription check box among the fields
' becomes a header status badge, which UpdateStatusBadge keeps in step through the check box's
' CheckedChanged event. Dispose releases the components container before the base class disposes.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid
Imports DevExpress.XtraTab

Partial Class SmartCoverInfo
    Inherits System.Windows.Forms.UserControl

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally ensures the base Dispose still runs if disposing the components throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer

    Private Sub AddLicenseCard(page As XtraTabPage, caption As String, fields As List(Of LicenseField))
        ' An empty field list adds no card and leaves the page untouched.
        If fields.Count = 0 Then
            Return
        End If

        ' The page's first control must be a TableLayoutPanel; DirectCast throws otherwise.
        Dim container As TableLayoutPanel = DirectCast(page.Controls(0), TableLayoutPanel)
        Dim card As New ServerCard() With {.Dock = DockStyle.Top}
        card.AutoSize = True
        card.AutoSizeMode = AutoSizeMode.GrowAndShrink
        card.Margin = New Padding(0, 0, 0, 8)

        Dim table As TableLayoutPanel = ServerPresentation.Table(4)
        table.Dock = DockStyle.Top
        table.AutoSize = True
        table.AutoSizeMode = AutoSizeMode.GrowAndShrink
        table.ColumnStyles.Clear()
        ' Two caption/value pairs per row (22% + 28%, twice, making 100%): columns 0 and 2 hold
        ' captions, and columns 1 and 3 hold values.
        For i As Integer = 0 To 1
            table.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 22.0F))
            table.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 28.0F))
        Next
        table.RowCount = 1
        table.RowStyles.Add(New RowStyle(SizeType.Absolute, 28.0F))

        Dim captionLabel As Label = ServerPresentation.Label(caption, True)
        table.Controls.Add(captionLabel, 0, 0)

        ' The first matching field becomes the badge; the DirectCast below requires its editor to
        ' be a CheckEdit.
        Dim statusField As LicenseField = fields.FirstOrDefault(Function(field) field.Editor.Name = "txtProductIsActivate" OrElse field.Editor.Name = "txtCoverValidSubscriber")
        ' Without a badge the caption spans the whole header row; with one, it spans only the left
        ' half.
        table.SetColumnSpan(captionLabel, If(statusField Is Nothing, 4, 2))

        If statusField IsNot Nothing Then
            Dim check As CheckEdit = DirectCast(statusField.Editor, CheckEdit)
            Dim badge As New ServerStatusBadge() With {.Dock = DockStyle.Right, .Width = 152, .Margin = Padding.Empty}
            ' The handler is invoked once right away, so the badge shows the current state before
            ' any change occurs.
            Dim handler As EventHandler = Sub(sender As Object, args As EventArgs) UpdateStatusBadge(badge, check)
            AddHandler check.CheckedChanged, handler
            handler.Invoke(check, EventArgs.Empty)
            table.Controls.Add(badge, 2, 0)
            table.SetColumnSpan(badge, 2)
        End If

        ' Row 0 is the header. Between fields, col is always 0 or 2.
        Dim row As Integer = 1
        Dim col As Integer = 0
        For Each field As LicenseField In fields
            If field Is statusField Then
                Continue For
            End If

            Dim editor As Control = field.Editor
            ServerPresentation.Detach(lyMaster, editor)

            ' The version field always starts a new row.
            If editor.Name = "txtProductVersion" AndAlso col <> 0 Then
                row += 1
                col = 0
            End If

            Dim check As CheckEdit = TryCast(editor, CheckEdit)
            ' A grid takes a full-width 200-pixel row. If a pair is already on the current row
            ' (col 2), it moves down first so the two don't overlap.
            If TypeOf editor Is GridControl Then
                If col <> 0 Then
                    row += 1
                End If
                table.RowStyles.Add(New RowStyle(SizeType.Absolute, 200.0F))
                table.Controls.Add(editor, 0, row)
                table.SetColumnSpan(editor, 4)
                row += 1
                col = 0
            Else
                ' A row style is added only when a new row is started, keeping RowStyles in step
                ' with the rows.
                If col = 0 Then
                    table.RowStyles.Add(New RowStyle(SizeType.Absolute, 28.0F))
                End If

                ' A check box fills both cells of a pair and gets no separate label. Its caption
                ' comes from the field only when its own caption is blank.
                If check IsNot Nothing Then
                    If String.IsNullOrWhiteSpace(check.Properties.Caption) Then
                        check.Properties.Caption = field.Caption
                    End If
                    check.Font = New Font("Segoe UI", 9.0F)
                    check.Properties.Appearance.Font = check.Font
                    table.Controls.Add(check, col, row)
                    table.SetColumnSpan(check, 2)
                Else
                    table.Controls.Add(ServerPresentation.Label(field.Caption, False), col, row)

                    Dim valueEdit As BaseEdit = TryCast(editor, BaseEdit)
                    If valueEdit IsNot Nothing Then
                        ' Value editors are tagged and drawn borderless. A DateEdit's buttons are
                        ' hidden, so no drop-down button appears.
                        valueEdit.Tag = "LicenseValue"
                        valueEdit.Properties.BorderStyle = BorderStyles.NoBorder

                        Dim dateEdit As DateEdit = TryCast(valueEdit, DateEdit)
                        If dateEdit IsNot Nothing Then
                            For Each button As EditorButton In dateEdit.Properties.Buttons
                                button.Visible = False
                            Next
                        End If
                    End If

                    table.Controls.Add(editor, col + 1, row)
                    ' The version spans columns 1–3. Setting col to 2 makes the following += 2
                    ' reach 4, which wraps to the next row.
                    If editor.Name = "txtProductVersion" Then
                        table.SetColumnSpan(editor, 3)
                        col = 2
                    End If
                End If

                col += 2
                If col = 4 Then
                    col = 0
                    row += 1
                End If
            End If
        Next

        ' Counts a partly filled last row. Example: ending at row 2, col 2 gives 3 rows; ending at
        ' row 3, col 0 also gives 3.
        table.RowCount = row + If(col > 0, 1, 0)
        card.Controls.Add(table)
        container.RowStyles.Add(New RowStyle(SizeType.AutoSize))
        ' The row index equals the current control count, so cards stack in call order, each on an
        ' auto-sized row.
        container.Controls.Add(card, 0, container.Controls.Count)
    End Sub

    ''' <summary>
    ''' The header badge follows its check box: green "Activated"/"Subscribed" when checked,
    ''' amber "Not activated"/"Not subscribed" otherwise.
    ''' </summary>
    Private Sub UpdateStatusBadge(badge As ServerStatusBadge, check As CheckEdit)
        ' Any check box not named as the cover subscriber gets the activation wording.
        Dim isCover As Boolean = check.Name = "txtCoverValidSubscriber"
        badge.IsPositive = check.Checked
        badge.Text = If(check.Checked, If(isCover, "Subscribed", "Activated"), If(isCover, "Not subscribed", "Not activated"))
        badge.Invalidate()
    End Sub
End Class
