' Builds and runs a modal dialog for editing the server's connection list, listening port, session
' and pool settings, SSL certificate, serial-key binding and daily restart time. The editors are
' moved out of lyctrlMaster into tab pages made of ServerCard panels, and the grid is bound to
' dsMaster through bsMaster and bsDetail. LoadData fills the editors and takes a snapshot of the
' scalar settings. Save and close both go through ValidateSettingsForSave, which commits the plain
' editors, then the grid rows, then the port, before PersistSettings writes them. FormClosing
' compares the current state with the loaded state to decide whether to ask about saving.
Imports System.ComponentModel
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraLayout
Imports DevExpress.XtraTab
Imports System.Windows.Forms

Public Class svr20010SetupConnection

    ''' <summary>
    ''' Created in BuildConnectionSetupLayout. FocusSetupSecurity and ShowSetupTabOf check it for
    ''' Nothing before switching pages.
    ''' </summary>
    Dim setupTabs As XtraTabControl
    Dim setupSecurityPage As XtraTabPage
    ''' <summary>
    ''' Kept as a field so FocusSetupSecurity can show it later, when lcgSerial becomes visible
    ''' after the layout is built.
    ''' </summary>
    Dim setupSerialCard As ServerCard
    ''' <summary>
    ''' Newline-joined text of the last error set given to SetConnectionErrors. It is reused as the
    ''' dialog text and as the grid row ErrorText.
    ''' </summary>
    Private FConnectionValidationMessage As String
    ''' <summary>
    ''' Column of the first error in the last set, used by FocusConnectionError to move the cell
    ''' focus there. Nothing means there is no error to focus.
    ''' </summary>
    Private FConnectionErrorColumn As GridColumn

    Public Sub New()
        InitializeComponent()
        ServerUiStyle.ApplyTo(Me)
        ' Sets the scaling baseline to the current dimensions before the code-built layout is
        ' added.
        AutoScaleDimensions = CurrentAutoScaleDimensions
        BuildConnectionSetupLayout()
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        ' MyBase.OnLoad raises Load, so the Load handler (LoadData included) runs before styling
        ' and sizing are applied again to the filled form.
        MyBase.OnLoad(e)
        ServerUiStyle.ApplyTo(Me)
        ServerPresentation.FitDialog(Me)
    End Sub

    Private Sub BuildConnectionSetupLayout()
        SuspendLayout()
        ' The original layout control is hidden; its editors are re-parented into the tab pages
        ' built below.
        lyctrlMaster.Visible = False
        Text = "Connection Setup"
        StartPosition = FormStartPosition.CenterParent
        ShowInTaskbar = False
        MinimizeBox = False
        MaximizeBox = False
        ' KeyPreview lets the form's KeyDown see Shift+F1 even while an editor has focus.
        KeyPreview = True
        ' Focus may leave an invalid editor, so users can move freely; the invalid value is caught
        ' later by CommitPendingEditorValues on save or close.
        AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        ClientSize = New System.Drawing.Size(760, 500)
        ' The minimum is given as a client size and converted to a window size, so the borders and
        ' caption bar are added on top of 680x460.
        MinimumSize = SizeFromClientSize(New System.Drawing.Size(680, 460))

        setupTabs = New XtraTabControl() With {.Dock = DockStyle.Fill}
        Dim connection_page As New XtraTabPage() With {.Text = "Connection settings", .Padding = New Padding(10)}
        connection_page.AutoScroll = False
        setupSecurityPage = New XtraTabPage() With {.Text = "Security", .Padding = New Padding(10)}
        setupSecurityPage.AutoScroll = False
        setupTabs.TabPages.Add(connection_page)
        setupTabs.TabPages.Add(setupSecurityPage)

        Dim page_layout As TableLayoutPanel
        page_layout = ServerPresentation.Table(1)
        page_layout.RowCount = 3
        ' Fixed heights of 84 and 124 for the service cards and pooling card; the connection grid
        ' takes all the remaining height.
        page_layout.RowStyles.Add(New RowStyle(SizeType.Absolute, 84))
        page_layout.RowStyles.Add(New RowStyle(SizeType.Absolute, 124))
        page_layout.RowStyles.Add(New RowStyle(SizeType.Percent, 100.0!))
        page_layout.Controls.Add(BuildSetupServiceCards(), 0, 0)
        page_layout.Controls.Add(BuildSetupPoolingCard(), 0, 1)
        page_layout.Controls.Add(BuildSetupConnectionGrid(), 0, 2)
        connection_page.Controls.Add(page_layout)

        BuildSetupSecurityPage()

        Dim buttons_panel As New Panel() With {
            .Dock = DockStyle.Bottom,
            .Height = 44,
            .Padding = New Padding(12, 6, 12, 8),
            .Tag = "WindowSurface"
        }
        Dim buttons_flow As New FlowLayoutPanel() With {
            .Dock = DockStyle.Right,
            .Width = 350,
            .FlowDirection = FlowDirection.RightToLeft,
            .WrapContents = False
        }
        ' CausesValidation False lets Close run even while an editor holds an invalid value.
        ' FormClosing then decides what to do with pending changes.
        Dim close_button As New SimpleButton() With {
            .Text = "Close",
            .Width = 90,
            .Height = 28,
            .CausesValidation = False,
            .Margin = Padding.Empty
        }
        AddHandler close_button.Click, Sub() Close()
        buttons_flow.Controls.Add(close_button)
        ServerPresentation.Detach(lyctrlMaster, btnSaveSetting)
        ServerPresentation.Detach(lyctrlMaster, btnUndoSettings)
        ' The save and revert buttons are reused from the old layout so their Click handlers stay
        ' attached. The right-to-left flow places them left of Close, in the order they are added.
        For Each button In {btnSaveSetting, btnUndoSettings}
            button.CausesValidation = False
            button.Dock = DockStyle.None
            button.Size = New System.Drawing.Size(112, 28)
            button.Margin = New Padding(0, 0, 8, 0)
            buttons_flow.Controls.Add(button)
        Next
        btnSaveSetting.Text = "Save Settings"
        btnSaveSetting.Appearance.BackColor = System.Drawing.Color.FromArgb(0, 139, 148)
        btnSaveSetting.Appearance.ForeColor = System.Drawing.Color.White
        ' The Appearance colours only take effect when the matching Use options are switched on.
        btnSaveSetting.Appearance.Options.UseBackColor = True
        btnSaveSetting.Appearance.Options.UseForeColor = True
        btnUndoSettings.Text = "Revert Changes"

        buttons_panel.Controls.Add(buttons_flow)
        Controls.Add(buttons_panel)
        Controls.Add(setupTabs)
        ' WinForms docks controls from the back of the z-order forward. Bringing the fill-docked
        ' tabs to the front makes them dock last, so they fill the space above the bottom button
        ' panel instead of lying under it.
        setupTabs.BringToFront()
        ' Esc clicks Close, which runs the same FormClosing checks as the window's close box.
        CancelButton = close_button
        ResumeLayout(True)
    End Sub

    ''' <summary>
    ''' Returns a two-column row with the listening-port card on the left and the daily-restart card
    ''' (checkbox plus time editor) on the right. The inner margins of 5 leave a gap between the
    ''' cards.
    ''' </summary>
    Private Function BuildSetupServiceCards() As Control
        Dim layout As TableLayoutPanel
        layout = ServerPresentation.Table(2)
        layout.RowStyles.Add(New RowStyle(SizeType.Percent, 100.0!))

        Dim port_card As New ServerCard() With {.Dock = DockStyle.Fill, .Padding = New Padding(10, 6, 10, 6), .Margin = New Padding(0, 0, 5, 8)}
        Dim port_layout As TableLayoutPanel
        port_layout = ServerPresentation.Table(1)
        port_layout.RowCount = 2
        port_layout.RowStyles.Add(New RowStyle(SizeType.Absolute, 22))
        port_layout.RowStyles.Add(New RowStyle(SizeType.Percent, 100.0!))
        port_layout.Controls.Add(ServerPresentation.Label("Listening port", True), 0, 0)
        ServerPresentation.Detach(lyctrlMaster, txtPort)
        ' Large bold port text. AutoHeight is turned off so the editor takes the row height rather
        ' than sizing itself from the font.
        txtPort.Font = New System.Drawing.Font("Segoe UI Semibold", 20.0!, System.Drawing.FontStyle.Bold)
        txtPort.Properties.Appearance.Font = txtPort.Font
        txtPort.Properties.AutoHeight = False
        port_layout.Controls.Add(txtPort, 0, 1)
        port_card.Controls.Add(port_layout)
        layout.Controls.Add(port_card, 0, 0)

        Dim restart_card As New ServerCard() With {.Dock = DockStyle.Fill, .Padding = New Padding(10, 6, 10, 6), .Margin = New Padding(5, 0, 0, 8)}
        Dim restart_layout As TableLayoutPanel
        restart_layout = ServerPresentation.Table(1)
        restart_layout.RowCount = 2
        restart_layout.RowStyles.Add(New RowStyle(SizeType.Absolute, 22))
        restart_layout.RowStyles.Add(New RowStyle(SizeType.Percent, 100.0!))
        restart_layout.Controls.Add(ServerPresentation.Label("Daily auto restart", True), 0, 0)
        Dim restart_fields As TableLayoutPanel
        restart_fields = ServerPresentation.Table(2)
        restart_fields.RowStyles.Add(New RowStyle(SizeType.Percent, 100.0!))
        ServerPresentation.Detach(lyctrlMaster, chkEnableRestart)
        ServerPresentation.Detach(lyctrlMaster, dtRestartTime)
        restart_fields.Controls.Add(chkEnableRestart, 0, 0)
        restart_fields.Controls.Add(dtRestartTime, 1, 0)
        restart_layout.Controls.Add(restart_fields, 0, 1)
        restart_card.Controls.Add(restart_layout)
        layout.Controls.Add(restart_card, 1, 0)
        Return layout
    End Function

    ''' <summary>
    ''' Builds the pooling card in three rows: a caption, then the pooling-enabled editor beside the
    ''' session timeout, then four captioned pool options side by side.
    ''' </summary>
    Private Function BuildSetupPoolingCard() As Control
        Dim card As New ServerCard() With {.Dock = DockStyle.Fill, .Padding = New Padding(10, 8, 10, 8), .Margin = New Padding(0, 0, 0, 8)}
        Dim layout As TableLayoutPanel
        layout = ServerPresentation.Table(1)
        layout.RowCount = 3
        layout.RowStyles.Add(New RowStyle(SizeType.Absolute, 22))
        layout.RowStyles.Add(New RowStyle(SizeType.Absolute, 26))
        layout.RowStyles.Add(New RowStyle(SizeType.Percent, 100.0!))
        layout.Controls.Add(ServerPresentation.Label("Connection pooling", True), 0, 0)

        Dim basic_layout As TableLayoutPanel
        basic_layout = ServerPresentation.Table(2)
        basic_layout.RowStyles.Add(New RowStyle(SizeType.Percent, 100.0!))
        ServerPresentation.Detach(lyctrlMaster, txtPoolingEnabled)
        basic_layout.Controls.Add(txtPoolingEnabled, 0, 0)

        Dim timeout_layout As TableLayoutPanel
        timeout_layout = ServerPresentation.Table(2)
        timeout_layout.RowStyles.Add(New RowStyle(SizeType.Percent, 100.0!))
        ' Shares the timeout row 65/35 between the caption and its editor.
        timeout_layout.ColumnStyles(0).Width = 65
        timeout_layout.ColumnStyles(1).Width = 35
        ServerPresentation.Detach(lyctrlMaster, txtSessionTimeoutSeconds)
        timeout_layout.Controls.Add(ServerPresentation.Label("Session Timeout Seconds", False), 0, 0)
        timeout_layout.Controls.Add(txtSessionTimeoutSeconds, 1, 0)
        basic_layout.Controls.Add(timeout_layout, 1, 0)
        layout.Controls.Add(basic_layout, 0, 1)

        Dim option_layout As TableLayoutPanel
        option_layout = ServerPresentation.Table(4)
        option_layout.RowStyles.Add(New RowStyle(SizeType.Percent, 100.0!))
        ' options and captions are matched by index. Column i of option_layout gets options(i)
        ' wrapped in a field with captions(i), so both arrays must keep the same length and order.
        Dim options() As Control = {txtPoolingBehavior, txtWaitIntervalSeconds, txtMaxPoolSize, txtPoolTimeoutSeconds}
        Dim captions() As String = {"Pooling Behaviour", "Wait Interval Seconds", "Max Pool Size", "Pool Timeout Seconds"}
        For i As Integer = 0 To options.Length - 1
            ServerPresentation.Detach(lyctrlMaster, options(i))
            option_layout.Controls.Add(ServerPresentation.Field(captions(i), options(i)), i, 0)
        Next
        layout.Controls.Add(option_layout, 0, 2)
        card.Controls.Add(layout)
        Return card
    End Function

    ''' <summary>
    ''' Wraps grdMaster in a captioned card and sets compact row heights; ColumnAutoWidth makes the
    ''' columns share the grid width.
    ''' </summary>
    Private Function BuildSetupConnectionGrid() As Control
        Dim card As New ServerCard() With {.Dock = DockStyle.Fill, .Padding = New Padding(10, 8, 10, 8)}
        Dim layout As TableLayoutPanel
        layout = ServerPresentation.Table(1)
        layout.RowCount = 2
        layout.RowStyles.Add(New RowStyle(SizeType.Absolute, 22))
        layout.RowStyles.Add(New RowStyle(SizeType.Percent, 100.0!))
        layout.Controls.Add(ServerPresentation.Label("Connectivity information", True), 0, 0)
        ServerPresentation.Detach(lyctrlMaster, grdMaster)
        grdMaster.Margin = Padding.Empty
        grdMaster.Tag = "CompactGrid"
        gvMaster.OptionsView.ColumnAutoWidth = True
        gvMaster.RowHeight = 24
        gvMaster.ColumnPanelRowHeight = 26
        layout.Controls.Add(grdMaster, 0, 1)
        card.Controls.Add(layout)
        Return card
    End Function

    ''' <summary>
    ''' Fills the Security tab with an SSL card (enable checkbox, certificate file, certificate
    ''' password) and the serial-key binding card. The remaining percent row leaves empty space
    ''' below them.
    ''' </summary>
    Private Sub BuildSetupSecurityPage()
        Dim layout As TableLayoutPanel
        layout = ServerPresentation.Table(1)
        layout.RowCount = 3
        layout.RowStyles.Add(New RowStyle(SizeType.Absolute, 160))
        layout.RowStyles.Add(New RowStyle(SizeType.Absolute, 92))
        layout.RowStyles.Add(New RowStyle(SizeType.Percent, 100.0!))

        Dim ssl As New ServerCard() With {.Dock = DockStyle.Fill, .Margin = New Padding(0, 0, 0, 8)}
        Dim ssl_layout As TableLayoutPanel
        ssl_layout = ServerPresentation.Table(1)
        ssl_layout.RowCount = 4
        ssl_layout.RowStyles.Add(New RowStyle(SizeType.Absolute, 24))
        ssl_layout.RowStyles.Add(New RowStyle(SizeType.Absolute, 26))
        ssl_layout.RowStyles.Add(New RowStyle(SizeType.Absolute, 34))
        ssl_layout.RowStyles.Add(New RowStyle(SizeType.Percent, 100.0!))
        ssl_layout.Controls.Add(ServerPresentation.Label("SSL connection configuration", True), 0, 0)
        ServerPresentation.Detach(lyctrlMaster, chkIsEnableSSLConnection)
        ssl_layout.Controls.Add(chkIsEnableSSLConnection, 0, 1)

        Dim path_layout As TableLayoutPanel
        path_layout = ServerPresentation.Table(2)
        path_layout.RowStyles.Add(New RowStyle(SizeType.Percent, 100.0!))
        ' A fixed 130-pixel caption column, used for both SSL rows, so the certificate file and
        ' password editors line up.
        path_layout.ColumnStyles(0).SizeType = SizeType.Absolute
        path_layout.ColumnStyles(0).Width = 130
        ServerPresentation.Detach(lyctrlMaster, txtSSLCertificateFileName)
        path_layout.Controls.Add(ServerPresentation.Label("Certificate file", False), 0, 0)
        path_layout.Controls.Add(txtSSLCertificateFileName, 1, 0)
        ssl_layout.Controls.Add(path_layout, 0, 2)

        Dim password_layout As TableLayoutPanel
        password_layout = ServerPresentation.Table(2)
        password_layout.RowStyles.Add(New RowStyle(SizeType.Percent, 100.0!))
        password_layout.ColumnStyles(0).SizeType = SizeType.Absolute
        password_layout.ColumnStyles(0).Width = 130
        ServerPresentation.Detach(lyctrlMaster, txtSSLCertificatePassword)
        password_layout.Controls.Add(ServerPresentation.Label("Certificate password", False), 0, 0)
        password_layout.Controls.Add(txtSSLCertificatePassword, 1, 0)
        ssl_layout.Controls.Add(password_layout, 0, 3)
        ssl.Controls.Add(ssl_layout)
        layout.Controls.Add(ssl, 0, 0)

        setupSerialCard = New ServerCard() With {.Dock = DockStyle.Fill}
        ' The serial card follows lcgSerial, so it stays hidden unless that group is set to
        ' Always.
        setupSerialCard.Visible = (lcgSerial.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always)
        Dim serial_layout As TableLayoutPanel
        serial_layout = ServerPresentation.Table(1)
        serial_layout.RowCount = 2
        serial_layout.RowStyles.Add(New RowStyle(SizeType.Absolute, 24))
        serial_layout.RowStyles.Add(New RowStyle(SizeType.Percent, 100.0!))
        serial_layout.Controls.Add(ServerPresentation.Label("Serial key binding", True), 0, 0)
        Dim bind_layout As TableLayoutPanel
        bind_layout = ServerPresentation.Table(2)
        bind_layout.RowStyles.Add(New RowStyle(SizeType.Percent, 100.0!))
        ServerPresentation.Detach(lyctrlMaster, chkIsBindToSerialKey)
        ServerPresentation.Detach(lyctrlMaster, txtBindSerialKey)
        bind_layout.Controls.Add(chkIsBindToSerialKey, 0, 0)
        bind_layout.Controls.Add(txtBindSerialKey, 1, 0)
        serial_layout.Controls.Add(bind_layout, 0, 1)
        setupSerialCard.Controls.Add(serial_layout)
        layout.Controls.Add(setupSerialCard, 0, 1)
        setupSecurityPage.Controls.Add(layout)
    End Sub

    ''' <summary>
    ''' Called by the Shift+F1 handler after it shows lcgSerial. It refreshes the card's visibility,
    ''' which was fixed when the page was built, and switches to the Security tab.
    ''' </summary>
    Private Sub FocusSetupSecurity()
        If setupTabs Is Nothing Then Return
        setupSerialCard.Visible = (lcgSerial.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always)
        setupTabs.SelectedTabPage = setupSecurityPage
    End Sub

    ''' <summary>
    ''' Returns (field name, message) pairs for one connection. getValue supplies the values, so
    ''' grid cells, an active editor or a DataRow can all be checked the same way. Name and
    ''' ConnectionString must not be blank. A non-blank Name must not match another row in
    ''' dtConnectionDetail. currentRow is left out by reference so a row never clashes with itself;
    ''' for a new row not yet in the table, every match counts.
    ''' </summary>
    Private Function GetConnectionErrors(ByVal getValue As Func(Of String, Object), ByVal currentRow As DataRow) As List(Of KeyValuePair(Of String, String))
        Dim errors As New List(Of KeyValuePair(Of String, String))
        For Each field In {"Name", "ConnectionString"}
            ' Convert.ToString turns Nothing and DBNull into an empty string, so a missing value
            ' counts as blank.
            If String.IsNullOrWhiteSpace(Convert.ToString(getValue(field))) Then
                Dim label As String = If(field = "ConnectionString", "Connection String", field)
                errors.Add(New KeyValuePair(Of String, String)(field, label & " is required."))
            End If
        Next

        Dim current_name As String = Convert.ToString(getValue("Name"))
        If Not String.IsNullOrWhiteSpace(current_name) Then
            ' Single quotes are doubled for the DataTable filter syntax. For example, O'Brien
            ' becomes Name = 'O''Brien', which matches the literal name instead of breaking the
            ' expression.
            Dim rows() As DataRow = dtConnectionDetail.Select("Name = '" & current_name.Replace("'", "''") & "'")
            For Each row In rows
                If Not Object.ReferenceEquals(row, currentRow) Then
                    errors.Add(New KeyValuePair(Of String, String)("Name", "Name must be unique. Enter a different connection name."))
                    ' A Name gets one uniqueness message, however many duplicates exist.
                    Exit For
                End If
            Next
        End If
        Return errors
    End Function

    ''' <summary>
    ''' Replaces every column error on the view with the given set. It remembers the first error's
    ''' column for focusing and builds the combined message. An empty list clears all errors and
    ''' leaves the message empty. Each key must be a column field name in the view.
    ''' </summary>
    Private Sub SetConnectionErrors(ByVal view As GridView, ByVal errors As List(Of KeyValuePair(Of String, String)))
        view.ClearColumnErrors()
        FConnectionErrorColumn = Nothing
        Dim messages As New List(Of String)
        For Each item In errors
            Dim column As GridColumn = view.Columns(item.Key)
            view.SetColumnError(column, item.Value)
            If FConnectionErrorColumn Is Nothing Then FConnectionErrorColumn = column
            messages.Add(item.Value)
        Next
        FConnectionValidationMessage = String.Join(Environment.NewLine, messages)
    End Sub

    Private Sub gvMaster_ValidateRow(sender As Object, e As ValidateRowEventArgs) Handles gvMaster.ValidateRow
        Dim view As GridView = DirectCast(sender, GridView)
        ' Validates with the cell values the grid holds for the row being committed, and passes
        ' that row's DataRow so the uniqueness check skips it.
        Dim errors As List(Of KeyValuePair(Of String, String)) = GetConnectionErrors(Function([field]) view.GetRowCellValue(e.RowHandle, [field]), view.GetDataRow(e.RowHandle))
        SetConnectionErrors(view, errors)
        If errors.Count > 0 Then
            e.Valid = False
            e.ErrorText = FConnectionValidationMessage
        End If
    End Sub

    Private Sub gvMaster_InvalidRowException(sender As Object, e As InvalidRowExceptionEventArgs) Handles gvMaster.InvalidRowException
        ' NoAction stops the grid from showing its own exception dialog; the column errors set in
        ' ValidateRow are the feedback.
        e.ExceptionMode = ExceptionMode.NoAction
    End Sub

    Protected Overridable Sub ShowConnectionValidationMessage(ByVal message As String, Optional ByVal title As String = "Connection Details Required")
        ServerMessageBox.Show(Me, message, title, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
    End Sub

    Private Sub ConfigurePortEditor()
        txtPort.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.RegEx
        ' Allows zero to five digits, including an empty value; the range rules are left to
        ' PortProblem.
        txtPort.Properties.Mask.EditMask = "[0-9]{0,5}"
        txtPort.Properties.Mask.UseMaskAsDisplayFormat = True
    End Sub

    ''' <summary>
    ''' Port as read by LoadData. The Shown handler checks it so a bad stored value is reported once
    ''' the dialog is visible.
    ''' </summary>
    Private FSavedPort As String

    Private Function GetPortError() As String
        Return SmartServerEmbeddedDB.PortProblem(txtPort.Text)
    End Function

    ''' <summary>
    ''' PortProblem returns Nothing for a usable port, or else a message. For a blank stored port
    ''' the dialog shows the word empty; any other value is shown in quotes, followed by the problem
    ''' text.
    ''' </summary>
    Private Sub WarnIfSavedPortInvalid(ByVal savedPort As String)
        Dim problem As String = SmartServerEmbeddedDB.PortProblem(savedPort)
        If problem Is Nothing Then
            Return
        End If
        Dim shown As String = If(String.IsNullOrWhiteSpace(savedPort), "empty", "'" & savedPort & "'")
        ShowConnectionValidationMessage("The port saved in the server settings (" & shown & ") cannot be used, so the server cannot start listening." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & problem & Chr(13) & Chr(10) & Chr(13) & Chr(10) & "Enter a valid port and click Save Settings.", "Check Port Number")
        txtPort.Focus()
    End Sub

    ''' <summary>
    ''' Checks the port currently typed. On failure it shows the problem, switches to the port's tab
    ''' and selects the text for retyping.
    ''' </summary>
    Private Function ValidatePortForSave() As Boolean
        Dim problem As String = GetPortError()

        If problem Is Nothing Then
            Return True
        End If

        ShowConnectionValidationMessage(problem, "Check Port Number")
        ShowSetupTabOf(txtPort)
        txtPort.Focus()
        txtPort.SelectAll()
        Return False
    End Function

    ''' <summary>
    ''' Order matters. Plain editors are committed first so their bound values are current. The grid
    ''' rows are checked next. The port is checked only if the rows pass, because AndAlso stops at
    ''' the first failure and each check shows its own message.
    ''' </summary>
    Private Function ValidateSettingsForSave() As Boolean
        Dim invalid_edit As BaseEdit = CommitPendingEditorValues(Me)

        If invalid_edit IsNot Nothing Then
            ' Falls back to a general message when the editor has no ErrorText of its own.
            ShowConnectionValidationMessage(If(String.IsNullOrWhiteSpace(invalid_edit.ErrorText), "This value is not valid. Correct it and click Save Settings again.", invalid_edit.ErrorText), "Check Value")
            ShowSetupTabOf(invalid_edit)
            invalid_edit.Focus()
            Return False
        End If

        Return ValidateConnectionsForSave() AndAlso ValidatePortForSave()
    End Function

    ''' <summary>
    ''' Walks the control tree depth-first. Each modified BaseEdit that passes DoValidate has its
    ''' active bindings written back to the data source. Returns the first editor in walk order that
    ''' failed, or Nothing. Grids are skipped because their rows are committed by
    ''' ValidateConnectionsForSave. A valid, unmodified tree returns Nothing and writes nothing.
    ''' </summary>
    Private Function CommitPendingEditorValues(ByVal parent As Control) As BaseEdit
        Dim first_invalid_edit As BaseEdit = Nothing
        For Each control_ As Control In parent.Controls
            If TypeOf control_ Is GridControl Then Continue For

            Dim edit As BaseEdit = TryCast(control_, BaseEdit)
            If edit IsNot Nothing AndAlso edit.IsModified Then
                If edit.DoValidate() Then
                    For Each binding As Binding In control_.DataBindings
                        If binding.IsBinding Then
                            binding.WriteValue()
                        End If
                    Next
                ElseIf first_invalid_edit Is Nothing Then
                    first_invalid_edit = edit
                End If
            End If

            ' Recursion happens for every control, editors included, so nested editors are
            ' reached. A parent's own failure keeps priority over a child's.
            Dim child_invalid As BaseEdit = CommitPendingEditorValues(control_)
            If first_invalid_edit Is Nothing Then
                first_invalid_edit = child_invalid
            End If
        Next
        Return first_invalid_edit
    End Function

    ''' <summary>
    ''' Resets IsModified on every editor outside grids, so values LoadData assigned in code are not
    ''' treated as user edits by CommitPendingEditorValues.
    ''' </summary>
    Private Sub ClearEditorModified(ByVal parent As Control)
        For Each control_ As Control In parent.Controls
            If TypeOf control_ Is GridControl Then Continue For

            Dim edit As BaseEdit = TryCast(control_, BaseEdit)
            If edit IsNot Nothing Then
                edit.IsModified = False
            End If
            ClearEditorModified(control_)
        Next
    End Sub

    Private Sub ConfigurePoolEditors()
        ' These pool editors accept whole numbers only.
        For Each editor In {txtMaxPoolSize, txtWaitIntervalSeconds, txtPoolTimeoutSeconds}
            editor.Properties.IsFloatValue = False
        Next
    End Sub

    ''' <summary>
    ''' Walks up the parent chain to the nearest tab page and selects it. If the control is not
    ''' inside a tab page, nothing changes.
    ''' </summary>
    Private Sub ShowSetupTabOf(ByVal control As Control)
        Dim parent As Control = control.Parent
        While parent IsNot Nothing
            Dim tab_page As XtraTabPage = TryCast(parent, XtraTabPage)
            If tab_page IsNot Nothing AndAlso setupTabs IsNot Nothing Then
                setupTabs.SelectedTabPage = tab_page
                Return
            End If
            parent = parent.Parent
        End While
    End Sub

    ''' <summary>
    ''' Finds rows still in edit mode whose proposed values differ from their current ones.
    ''' dsMaster.HasChanges does not report these until EndEdit, so FormClosing needs this separate
    ''' check. Deleted rows are skipped because their versions cannot be read.
    ''' </summary>
    Private Function HasProposedRowChanges() As Boolean
        For Each table As DataTable In dsMaster.Tables
            For Each row As DataRow In table.Rows
                If row.RowState <> DataRowState.Deleted AndAlso row.HasVersion(DataRowVersion.Proposed) Then
                    For Each column As DataColumn In table.Columns
                        If Not Object.Equals(row(column, DataRowVersion.Proposed), row(column, DataRowVersion.Current)) Then
                            Return True
                        End If
                    Next
                End If
            Next
        Next
        Return False
    End Function

    ''' <summary>
    ''' Shows the grid's tab, then moves the cell focus to the first error column and opens its
    ''' editor. Focus is left where it is when there is no error column or it is hidden.
    ''' </summary>
    Private Sub FocusConnectionError(ByVal view As GridView)
        ShowSetupTabOf(grdMaster)
        If FConnectionErrorColumn IsNot Nothing Then
            If FConnectionErrorColumn.Visible Then
                view.FocusedColumn = FConnectionErrorColumn
                view.ShowEditor()
            End If
        End If
    End Sub

    ''' <summary>
    ''' For the column being edited, reads the active editor's value, which is not yet posted to the
    ''' row. For the other columns it uses the focused row's cells. Without this, a value just typed
    ''' would still be validated as the old one.
    ''' </summary>
    Private Function GetFocusedConnectionErrors() As List(Of KeyValuePair(Of String, String))
        Dim get_value As Func(Of String, Object) = Function([field] As String)
                                                      If gvMaster.ActiveEditor IsNot Nothing AndAlso gvMaster.FocusedColumn IsNot Nothing AndAlso gvMaster.FocusedColumn.FieldName = [field] Then
                                                          Return gvMaster.ActiveEditor.EditValue
                                                      End If
                                                      Return gvMaster.GetFocusedRowCellValue([field])
                                                  End Function
        Return GetConnectionErrors(get_value, gvMaster.GetDataRow(gvMaster.FocusedRowHandle))
    End Function

    ''' <summary>
    ''' Checks the focused row before anything is posted, so a clear message appears instead of a
    ''' rejected post. It then posts and ends edits on both binding sources and checks every
    ''' remaining row. It returns False after showing the first problem found.
    ''' </summary>
    Private Function ValidateConnectionsForSave() As Boolean
        Try
            If gvMaster.IsDataRow(gvMaster.FocusedRowHandle) OrElse gvMaster.IsNewItemRow(gvMaster.FocusedRowHandle) Then
                Dim active_errors As List(Of KeyValuePair(Of String, String)) = GetFocusedConnectionErrors()
                If active_errors.Count > 0 Then
                    SetConnectionErrors(gvMaster, active_errors)
                    ShowConnectionValidationMessage(FConnectionValidationMessage)
                    FocusConnectionError(gvMaster)
                    Return False
                End If
            End If

            ' Posting can fail on the row validation above. The grid already marks the error, so
            ' this returns quietly.
            If Not gvMaster.PostEditor() OrElse Not gvMaster.UpdateCurrentRow() Then
                Return False
            End If
            If Not Me.Validate() Then
                Return False
            End If

            ' Ending the edits pushes the grid values into dtConnectionDetail, so the loop below
            ' sees the final data.
            bsDetail.EndEdit()
            bsMaster.EndEdit()
            For Each row As DataRow In dtConnectionDetail.Rows
                If row.RowState = DataRowState.Deleted Then Continue For
                Dim Errors As List(Of KeyValuePair(Of String, String)) = GetConnectionErrors(Function([field]) row([field]), row)
                If Errors.Count > 0 Then
                    ' Scans data row handles 0 to DataRowCount-1 for the failing DataRow so the
                    ' grid can focus it. The errors are still reported if it is not found.
                    For index = 0 To gvMaster.DataRowCount - 1
                        If gvMaster.GetDataRow(index) Is row Then
                            gvMaster.FocusedRowHandle = index
                            Exit For
                        End If
                    Next
                    SetConnectionErrors(gvMaster, Errors)
                    ShowConnectionValidationMessage(FConnectionValidationMessage)
                    FocusConnectionError(gvMaster)
                    Return False
                End If
            Next
            Return True
        Catch ex As Exception When TypeOf ex Is ConstraintException OrElse TypeOf ex Is NoNullAllowedException
            Dim Errors As List(Of KeyValuePair(Of String, String)) = GetFocusedConnectionErrors()
            SetConnectionErrors(gvMaster, Errors)
            ShowConnectionValidationMessage(If(Errors.Count > 0, FConnectionValidationMessage, "The connection could not be saved. Please check its required fields and use a unique Name."))
            FocusConnectionError(gvMaster)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' A row is pending if bsDetail is on a new row, the focused grid row has unposted changes, or
    ''' the active cell editor holds a modified value.
    ''' </summary>
    Private Function HasPendingConnectionEdits() As Boolean
        Dim current_row As DataRowView = TryCast(bsDetail.Current, DataRowView)
        If current_row IsNot Nothing AndAlso current_row.IsNew Then Return True
        Return gvMaster.FocusedRowModified OrElse (gvMaster.ActiveEditor IsNot Nothing AndAlso gvMaster.ActiveEditor.IsModified)
    End Function

    ''' <summary>
    ''' Snapshot of the scalar settings in a fixed order of nine strings. Numbers and times use the
    ''' invariant culture so equal values always compare equal. Any field added here is compared
    ''' automatically by HasUnsavedSettingChanges.
    ''' </summary>
    Private Function CurrentSettings() As String()
        Return {
            txtPort.Text,
            Convert.ToString(txtSessionTimeoutSeconds.EditValue, System.Globalization.CultureInfo.InvariantCulture),
            chkIsBindToSerialKey.Checked.ToString(),
            txtBindSerialKey.Text,
            chkIsEnableSSLConnection.Checked.ToString(),
            txtSSLCertificateFileName.Text,
            txtSSLCertificatePassword.Text,
            chkEnableRestart.Checked.ToString(),
            Convert.ToString(dtRestartTime.EditValue, System.Globalization.CultureInfo.InvariantCulture)
        }
    End Function

    Private FLoadedSettings() As String

    Private Sub CaptureLoadedSettings()
        FLoadedSettings = CurrentSettings()
    End Sub

    ''' <summary>
    ''' Compares the current and loaded snapshots position by position. It returns False before the
    ''' first LoadData, while FLoadedSettings is Nothing.
    ''' </summary>
    Private Function HasUnsavedSettingChanges() As Boolean
        Return FLoadedSettings IsNot Nothing AndAlso Not CurrentSettings().SequenceEqual(FLoadedSettings)
    End Function

    ''' <summary>
    ''' Throws away the unposted grid row and binding-source edits and clears the stored error
    ''' state. Saved data and the scalar editors are not changed.
    ''' </summary>
    Private Sub DiscardPendingConnectionEdits()
        gvMaster.CancelUpdateCurrentRow()
        bsDetail.CancelEdit()
        bsMaster.CancelEdit()
        gvMaster.ClearColumnErrors()
        FConnectionValidationMessage = String.Empty
        FConnectionErrorColumn = Nothing
    End Sub

    Protected Overridable Sub LoadData()
        ' Reads the connections from a file named after the assembly with the .daConnections
        ' extension, in the application directory.
        Dim oCN As New SmartDaConnection(String.Format("{0}\{1}{2}", My.Application.Info.DirectoryPath, My.Application.Info.AssemblyName, ".daConnections"))
        Dim Row As DataRow

        dsMaster.Tables("ConnectionMaster").Rows.Clear()
        dsMaster.Tables("ConnectionDetail").Rows.Clear()
        For Each Row In oCN.DtMaster.Rows
            dsMaster.Tables("ConnectionMaster").ImportRow(Row)
        Next
        For Each Row In oCN.DtConnection.Rows
            dsMaster.Tables("ConnectionDetail").ImportRow(Row)
        Next
        ' ImportRow keeps each source row's state. Accepting here marks everything as unchanged,
        ' so HasChanges reflects only the user's edits.
        dsMaster.AcceptChanges()
        FSavedPort = SmartServerEmbeddedDB.Instance.ServerPort()
        txtPort.Text = FSavedPort
        txtSessionTimeoutSeconds.EditValue = SmartServerEmbeddedDB.Instance.SessionTimeoutSeconds()

        If SmartServerEmbeddedDB.Instance.IsBindSerialKey() Then
            Me.chkIsBindToSerialKey.CheckState = CheckState.Checked
        Else
            Me.chkIsBindToSerialKey.CheckState = CheckState.Unchecked
        End If

        txtBindSerialKey.Text = SmartServerEmbeddedDB.Instance.BindSerialKey

        If SmartServerEmbeddedDB.Instance.IsEnableSSLConnection Then
            Me.chkIsEnableSSLConnection.CheckState = CheckState.Checked
        Else
            Me.chkIsEnableSSLConnection.CheckState = CheckState.Unchecked
        End If

        txtSSLCertificateFileName.Text = SmartServerEmbeddedDB.Instance.SSLCertificateFileName
        txtSSLCertificatePassword.Text = SmartServerEmbeddedDB.Instance.SSLCertificatePassword
        Me.chkEnableRestart.Checked = SmartServerEmbeddedDB.Instance.IsEnableRestartApplication()
        dtRestartTime.EditValue = SmartServerEmbeddedDB.Instance.RestartTime
        ' The snapshot and the modified-flag reset must come after all the editors are filled;
        ' otherwise the loaded values would count as unsaved changes.
        CaptureLoadedSettings()
        ClearEditorModified(Me)
    End Sub

    Private Sub svr20010SetupConnection_Load(sender As Object, e As EventArgs) Handles Me.Load
        btnUndoSettings.CausesValidation = False
        ConfigurePortEditor()
        ConfigurePoolEditors()
        LoadData()

        ' Attached here rather than in LoadData, so reloading through Revert Changes does not
        ' attach the handler twice.
        AddHandler btnConnString.ButtonClick, AddressOf OnRepositoryItemButtonEdit_ButtonClick
    End Sub

    ''' <summary>
    ''' Discarding first stops a half-edited grid row from being posted during the reload. LoadData
    ''' then resets the tables, the editors and the snapshot.
    ''' </summary>
    Private Sub btnUndoSettings_Click(sender As Object, e As EventArgs) Handles btnUndoSettings.Click
        DiscardPendingConnectionEdits()
        LoadData()
    End Sub

    ''' <summary>
    ''' Opens the connection string builder on the focused row's current string and writes the built
    ''' string back only when the dialog returns OK.
    ''' </summary>
    Private Sub OnRepositoryItemButtonEdit_ButtonClick(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs)
        Dim gv As GridView = CType(grdMaster.FocusedView, GridView)
        Dim connectionString As String = gv.GetFocusedRowCellValue("ConnectionString").ToString

        Using frm As New SmartROConnectionDialog(connectionString)
            If frm.ShowDialog() = DialogResult.OK Then
                gv.SetFocusedRowCellValue("ConnectionString", frm.buildConnectionString())
            End If
        End Using
    End Sub

    Private Sub gvMaster_InitNewRow(sender As Object, e As DevExpress.XtraGrid.Views.Grid.InitNewRowEventArgs) Handles gvMaster.InitNewRow
        Dim view As GridView = CType(grdMaster.FocusedView, GridView)

        ' Defaults for a new grid row. Name and ConnectionString stay empty, so they must be
        ' filled before the row passes GetConnectionErrors.
        view.SetFocusedRowCellValue("Default", "False")
        view.SetFocusedRowCellValue("ConnectionType", "MSSQL")
        view.SetFocusedRowCellValue("Description", "New Connection")
    End Sub

    Private Sub btnSaveSetting_Click(sender As Object, e As EventArgs) Handles btnSaveSetting.Click
        ' Confirmation is asked only after validation passes, so the user is never asked to save
        ' invalid data.
        If ValidateSettingsForSave() AndAlso ServerPrompts.Show(Me, ServerPromptKind.ConfirmSave) = DialogResult.Yes Then
            SaveSettings()
        End If
    End Sub

    ''' <summary>
    ''' The dataset and the settings snapshot are marked clean only after a full persist. After a
    ''' failed one, FormClosing still sees the changes as unsaved.
    ''' </summary>
    Private Function SaveSettings() As Boolean
        If Not PersistSettings() Then
            ShowSaveResult(False)
            Return False
        End If
        dsMaster.AcceptChanges()
        CaptureLoadedSettings()
        ShowSaveResult(True)
        Return True
    End Function

    ''' <summary>
    ''' Writes the connection XML first, then each database setting in turn. AndAlso stops at the
    ''' first update that returns False, so the later settings are not written. An exception, for
    ''' example CInt on an empty timeout, is shown and turned into False.
    ''' </summary>
    Protected Overridable Function PersistSettings() As Boolean
        Try
            SmartDaConnection.CreateXML(dsMaster)
            Return SmartServerEmbeddedDB.Instance().UpdatePort(txtPort.Text) AndAlso
                   SmartServerEmbeddedDB.Instance().UpdateSessionTimeoutSeconds(CInt(txtSessionTimeoutSeconds.EditValue)) AndAlso
                   SmartServerEmbeddedDB.Instance().UpdateBindSerialKey(chkIsBindToSerialKey.Checked, txtBindSerialKey.Text) AndAlso
                   SmartServerEmbeddedDB.Instance().UpdateSSLConnectionConfiguration(chkIsEnableSSLConnection.Checked, txtSSLCertificateFileName.Text, txtSSLCertificatePassword.Text) AndAlso
                   SmartServerEmbeddedDB.Instance().UpdateRestartSetting(chkEnableRestart.Checked, dtRestartTime.Time.ToLongTimeString())
        Catch ex As Exception
            ServerMessageBox.Show(ex.Message, "Save Connection Settings", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try
    End Function

    Protected Overridable Sub ShowSaveResult(ByVal saved As Boolean)
        If saved Then
            ServerPrompts.Show(Me, ServerPromptKind.SettingsSaved)
        Else
            ' Warns that a failed save can be partial, because earlier writes in PersistSettings
            ' are not rolled back.
            ServerMessageBox.Show("The settings were not saved completely. Some of them may already have been written." & vbCrLf & vbCrLf & "Please correct the problem reported above and click Save Settings again.", "Save Settings", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
        End If
    End Sub

    Protected Overridable Function ConfirmSaveBeforeClose() As Boolean
        Return ServerPrompts.Show(Me, ServerPromptKind.SaveBeforeClose) = DialogResult.Yes
    End Function

    ''' <summary>
    ''' Prompts only when something is pending: an invalid editor, dataset changes, rows still being
    ''' edited, unposted grid edits, or changed scalar settings. A failed save or validation cancels
    ''' the close only when the user started it. Declining discards the grid edits and lets the form
    ''' close.
    ''' </summary>
    Private Sub svr20010SetupConnection_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' CommitPendingEditorValues also writes valid pending editor values into their bindings,
        ' so the dataset checks that follow see them.
        If CommitPendingEditorValues(Me) IsNot Nothing OrElse dsMaster.HasChanges() OrElse HasProposedRowChanges() OrElse HasPendingConnectionEdits() OrElse HasUnsavedSettingChanges() Then
            Dim can_cancel As Boolean = (e.CloseReason = CloseReason.UserClosing)
            If ConfirmSaveBeforeClose() Then
                If Not ValidateSettingsForSave() OrElse Not SaveSettings() Then
                    If can_cancel Then e.Cancel = True
                End If
            Else
                DiscardPendingConnectionEdits()
                e.Cancel = False
            End If
            ' Closes not started by the user, such as a system shutdown, are never blocked, even
            ' after a failed save.
            If Not can_cancel Then e.Cancel = False
        End If
    End Sub

    Private Sub svr20010SetupConnection_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        txtPort.Focus()
        ' FSavedPort is set in LoadData. The warning waits for Shown so its message box has a
        ' visible owner, and it moves focus to the port.
        WarnIfSavedPortInvalid(FSavedPort)
    End Sub

    Private Sub svr20010SetupConnection_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        ' Shift+F1 reveals the serial-key group and opens the Security tab. The binding settings
        ' stay out of view until then.
        If e.Shift AndAlso e.KeyCode = Keys.F1 Then
            lcgSerial.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
            FocusSetupSecurity()
        End If
    End Sub

    Private Sub txtSSLCertificateFileName_ButtonClick(sender As Object, e As ButtonPressedEventArgs) Handles txtSSLCertificateFileName.ButtonClick
        ' Puts the chosen path into the editor only when the user confirms the file dialog.
        With openFDlg
            If .ShowDialog = DialogResult.OK Then
                txtSSLCertificateFileName.Text = .FileName
            End If
        End With
    End Sub

End Class
