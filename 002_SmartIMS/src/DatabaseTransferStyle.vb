' Lays out a backup or restore dialog by moving controls the caller already owns into a five-row
' table: a heading, a database grid card, a file card, a progress card and a button footer. Build
' is the only entry point; it keeps the form's Cancel and Accept buttons across the rebuild and
' suspends layout while it works. Prepare detaches each passed control and resets its dock, margin
' and font before it goes into a cell. StyleColors chooses light or dark colour variants from the
' brightness of the shared surface colour, and it runs again whenever the form's background colour
' changes.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid

Friend Module DatabaseTransferStyle
    Friend Sub Build(form As Form, isRestore As Boolean, listCaption As LabelControl, grid As GridControl, targetCaption As LabelControl, target As LabelControl,
                     fileCaption As LabelControl, file As ButtonEdit, status As LabelControl, progress As ProgressBarControl, primary As SimpleButton, close As SimpleButton)
        Dim cancelButton = form.CancelButton
        Dim acceptButton = form.AcceptButton

        form.SuspendLayout()
        Try
            form.ClientSize = New Size(800, 570)
            form.MinimumSize = New Size(700 + form.Width - form.ClientSize.Width, 480 + form.Height - form.ClientSize.Height)
            form.Padding = New Padding(12)
            form.AutoScroll = False
            form.ShowInTaskbar = False

            ' Row heights are 40 (heading), the remainder (grid), 100 (file), 56 (progress) and 44
            ' (footer); if the table fills the 546 px left inside the padding, the grid card gets
            ' 546 - 240 = 306 px.
            Dim content = ServerPresentation.Table(1)
            content.Name = "databaseTransferContent"
            content.Tag = "WindowSurface"
            content.RowCount = 5
            content.RowStyles.Add(New RowStyle(SizeType.Absolute, 40))
            content.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
            content.RowStyles.Add(New RowStyle(SizeType.Absolute, 100))
            content.RowStyles.Add(New RowStyle(SizeType.Absolute, 56))
            content.RowStyles.Add(New RowStyle(SizeType.Absolute, 44))

            Dim heading = BuildHeading(isRestore)
            ' The subtitle is found by the name that BuildHeading gives it, and only among the
            ' heading's direct children; if the names differ, this yields Nothing and StyleColors
            ' then fails.
            Dim subtitle = DirectCast(heading.Controls("lblDatabaseTransferSubtitle"), LabelControl)
            content.Controls.Add(heading, 0, 0)
            content.Controls.Add(DatabaseList(listCaption, grid), 0, 1)
            content.Controls.Add(FileSelection(isRestore, targetCaption, target, fileCaption, file), 0, 2)
            content.Controls.Add(ProgressArea(status, progress), 0, 3)
            content.Controls.Add(BuildFooter(primary, close), 0, 4)

            form.Controls.Add(content)
            ' Brings the new table to the top of the z-order, above any controls still on the
            ' form.
            content.BringToFront()
            form.CancelButton = cancelButton
            form.AcceptButton = acceptButton

            ' The lambda captures these exact controls, so recolouring follows theme changes for
            ' the life of the form; each call to Build adds one more handler.
            AddHandler form.BackColorChanged, Sub(sender, args) StyleColors(isRestore, subtitle, fileCaption, primary, close)
            ' StyleColors runs after ApplyTo, so its colours are the last ones applied to these
            ' controls.
            ServerUiStyle.ApplyTo(form)
            StyleColors(isRestore, subtitle, fileCaption, primary, close)
        Finally
            form.ResumeLayout(True)
        End Try
    End Sub

    ''' <summary>
    ''' Title in a fixed 24 px row, subtitle filling the rest.
    ''' </summary>
    Private Function BuildHeading(isRestore As Boolean) As Control
        Dim heading = ServerPresentation.Table(1)
        heading.Tag = "WindowSurface"
        heading.RowCount = 2
        heading.RowStyles.Add(New RowStyle(SizeType.Absolute, 24))
        heading.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
        heading.Controls.Add(ServerPresentation.Label(If(isRestore, "Restore a database", "Back up a database"), True), 0, 0)

        Dim subtitle As New LabelControl() With {
            .Name = "lblDatabaseTransferSubtitle", .Dock = DockStyle.Fill, .AutoSizeMode = LabelAutoSizeMode.None, .Margin = Padding.Empty,
            .Text = If(isRestore, "Choose a backup file. Restoring replaces the selected database.", "Choose a database and a destination for your backup file.")}
        ' This colour is replaced by StyleColors before Build returns, but UseForeColor is set
        ' only here, and StyleColors relies on it for the subtitle.
        subtitle.Appearance.ForeColor = If(isRestore, Color.DarkOrange, ServerUiStyle.MutedTextColor)
        subtitle.Appearance.Options.UseForeColor = True
        subtitle.Appearance.TextOptions.VAlignment = VertAlignment.Center
        heading.Controls.Add(subtitle, 0, 1)

        Return heading
    End Function

    ''' <summary>
    ''' Wraps the caller's caption and grid in a card, with the caption in a 24 px row above the
    ''' grid.
    ''' </summary>
    Private Function DatabaseList(caption As LabelControl, grid As GridControl) As Control
        Dim content As New ServerCard() With {.Name = "databaseTransferListCard", .Dock = DockStyle.Fill, .Padding = New Padding(12, 8, 12, 6), .Margin = New Padding(0, 0, 0, 10)}
        Dim layout = ServerPresentation.Table(1)
        layout.RowCount = 2
        layout.RowStyles.Add(New RowStyle(SizeType.Absolute, 24))
        layout.RowStyles.Add(New RowStyle(SizeType.Percent, 100))

        Prepare(caption)
        caption.Text = "Select database"
        ' Bold is applied after Prepare, because Prepare resets the font to regular 9 pt.
        caption.Font = New Font("Segoe UI", 9.0!, FontStyle.Bold)
        layout.Controls.Add(caption, 0, 0)

        Prepare(grid)
        grid.Tag = "CompactGrid"
        layout.Controls.Add(grid, 0, 1)
        content.Controls.Add(layout)

        Return content
    End Function

    ''' <summary>
    ''' Card with three rows: a section label, the target caption and label, and the file caption
    ''' and editor.
    ''' </summary>
    Private Function FileSelection(isRestore As Boolean, targetCaption As LabelControl, target As LabelControl, fileCaption As LabelControl, file As ButtonEdit) As Control
        Dim content As New ServerCard() With {.Name = "databaseTransferFileCard", .Dock = DockStyle.Fill, .Padding = New Padding(12, 8, 12, 10), .Margin = New Padding(0, 0, 0, 10)}
        Dim layout = ServerPresentation.Table(1)
        layout.RowCount = 3
        layout.RowStyles.Add(New RowStyle(SizeType.Absolute, 24))
        layout.RowStyles.Add(New RowStyle(SizeType.Absolute, 24))
        layout.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
        layout.Controls.Add(ServerPresentation.Label(If(isRestore, "Restore source", "Backup destination"), True), 0, 0)
        layout.Controls.Add(FieldRow(targetCaption, target), 0, 1)
        ' Set after FieldRow, whose Prepare call would otherwise overwrite the bold font.
        target.Font = New Font("Segoe UI", 9.0!, FontStyle.Bold)
        layout.Controls.Add(FieldRow(fileCaption, file), 0, 2)
        ' Set after Prepare, which zeroed the margin.
        file.Margin = New Padding(0, 2, 0, 2)
        file.Cursor = Cursors.Hand
        content.Controls.Add(layout)

        Return content
    End Function

    ''' <summary>
    ''' Relies on Table(2) having created column styles; column 0 is switched to a fixed 136 px so
    ''' captions line up across rows, and the editor takes the remaining width.
    ''' </summary>
    Private Function FieldRow(caption As LabelControl, editor As Control) As Control
        Dim row = ServerPresentation.Table(2)
        row.ColumnStyles(0).SizeType = SizeType.Absolute
        row.ColumnStyles(0).Width = 136
        row.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
        Prepare(caption)
        Prepare(editor)
        row.Controls.Add(caption, 0, 0)
        row.Controls.Add(editor, 1, 0)
        Return row
    End Function

    ''' <summary>
    ''' Status text fills the card, and the progress bar sits in a fixed 20 px row beneath it.
    ''' </summary>
    Private Function ProgressArea(status As LabelControl, progress As ProgressBarControl) As Control
        Dim content As New ServerCard() With {.Name = "databaseTransferProgressCard", .Dock = DockStyle.Fill, .Padding = New Padding(12, 8, 12, 10)}
        Dim layout = ServerPresentation.Table(1)
        layout.RowCount = 2
        layout.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
        layout.RowStyles.Add(New RowStyle(SizeType.Absolute, 20))

        Prepare(status)
        ' The label does not auto-size (Prepare), so long status text is cut with an ellipsis
        ' instead of growing.
        status.Appearance.TextOptions.Trimming = Trimming.EllipsisCharacter
        layout.Controls.Add(status, 0, 0)
        Prepare(progress)
        layout.Controls.Add(progress, 0, 1)
        content.Controls.Add(layout)

        Return content
    End Function

    ''' <summary>
    ''' Column 0 is a 100% spacer that pushes the buttons right: the primary button is 152 px wide
    ''' and close is 88 px, with an 8 px gap from the primary button's right margin.
    ''' </summary>
    Private Function BuildFooter(primary As SimpleButton, close As SimpleButton) As Control
        Dim footer = ServerPresentation.Table(3)
        footer.Name = "databaseTransferFooter"
        footer.Tag = "WindowSurface"
        footer.Padding = New Padding(0, 10, 0, 0)
        footer.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
        ' Clears the columns that Table(3) created so that only these three widths apply.
        footer.ColumnStyles.Clear()
        footer.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        footer.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 152))
        footer.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 88))
        Prepare(primary)
        Prepare(close)
        primary.Margin = New Padding(0, 0, 8, 0)
        footer.Controls.Add(primary, 1, 0)
        footer.Controls.Add(close, 2, 0)
        Return footer
    End Function

    ''' <summary>
    ''' Setting Parent to Nothing removes the control from its previous container so it can be added
    ''' to a new cell; the font reset means callers set bold afterwards.
    ''' </summary>
    Private Sub Prepare(control As Control)
        control.Parent = Nothing
        control.Dock = DockStyle.Fill
        control.Margin = Padding.Empty
        control.Font = New Font("Segoe UI", 9.0!)

        Dim label = TryCast(control, LabelControl)
        If label IsNot Nothing Then
            label.AutoSizeMode = LabelAutoSizeMode.None
            label.Appearance.TextOptions.VAlignment = VertAlignment.Center
        End If

        Dim editor = TryCast(control, BaseEdit)
        ' With AutoHeight off, editors fill their docked row instead of keeping their own
        ' single-line height.
        If editor IsNot Nothing Then editor.Properties.AutoHeight = False
    End Sub

    ''' <summary>
    ''' Both buttons are first given the neutral surface style; the primary button is then
    ''' overridden with teal, so this order must stay. Only the primary button gets a hover
    ''' appearance.
    ''' </summary>
    Private Sub StyleButtons(primary As SimpleButton, close As SimpleButton)
        For Each button In {primary, close}
            button.Cursor = Cursors.Hand
            button.ImageOptions.Image = Nothing
            button.ImageOptions.Location = ImageLocation.TopCenter
            button.Appearance.BackColor = ServerUiStyle.SurfaceColor
            button.Appearance.ForeColor = ServerUiStyle.TextColor
            button.Appearance.Options.UseBackColor = True
            button.Appearance.Options.UseForeColor = True
        Next

        primary.Appearance.BackColor = Color.FromArgb(0, 139, 148)
        primary.Appearance.ForeColor = Color.White
        primary.AppearanceHovered.BackColor = Color.FromArgb(0, 121, 130)
        primary.AppearanceHovered.ForeColor = Color.White
        primary.AppearanceHovered.Options.UseBackColor = True
        primary.AppearanceHovered.Options.UseForeColor = True
    End Sub

    Private Sub StyleColors(isRestore As Boolean, subtitle As LabelControl, fileCaption As LabelControl, primary As SimpleButton, close As SimpleButton)
        ' GetBrightness is (max+min)/2 of RGB scaled to 0-1; a surface of (30,30,30) gives about
        ' 0.12, which counts as dark and selects the lighter amber and red variants for restore.
        Dim darkSurface As Boolean = ServerUiStyle.SurfaceColor.GetBrightness() < 0.5F

        subtitle.Appearance.ForeColor = If(isRestore,
            If(darkSurface, Color.FromArgb(251, 191, 36), Color.FromArgb(165, 90, 12)),
            ServerUiStyle.MutedTextColor)
        fileCaption.Appearance.ForeColor = If(isRestore,
            If(darkSurface, Color.FromArgb(252, 165, 165), Color.FromArgb(185, 28, 28)),
            If(darkSurface, Color.FromArgb(94, 211, 216), Color.FromArgb(0, 121, 130)))
        fileCaption.Appearance.Options.UseForeColor = True

        StyleButtons(primary, close)
    End Sub
End Module
