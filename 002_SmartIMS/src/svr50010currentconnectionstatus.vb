' Shows the server's current connection settings as a borderless, maximized dashboard. It hides
' the designer's layout control and moves its editors and grid into three stacked cards: port and
' license summary, connection settings, and the connectivity grid. On Load, LoadData fills the
' datasets and editors from the connection file and the embedded server settings.
' UpdateOptionalSettings then shows the serial-key and auto-restart fields only when their layout
' groups are visible. ResizeDashboard retunes card and row heights whenever the viewport resizes
' or the optional fields change, and an MDI parent can push license state in through
' UpdateLicenseSummary or force a reload through RefreshSavedSettings.
Imports DevExpress.XtraEditors

Public Class svr50010CurrentConnectionStatus
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Holds the ServerStatusBadge created in BuildSummaryCards, which is why UpdateLicenseSummary
    ''' can cast it back with DirectCast.
    ''' </summary>
    Private licenseStatusLabel As System.Windows.Forms.Label
    Private licenseUsersLabel As System.Windows.Forms.Label
    Private dashboardLayout As System.Windows.Forms.TableLayoutPanel
    Private dashboardViewport As System.Windows.Forms.Panel
    ''' <summary>
    ''' Flow panel holding the four optional fields; it sits in the last row of the connection card,
    ''' whose height is 0 while no option group is visible.
    ''' </summary>
    Private optionalSettings As System.Windows.Forms.FlowLayoutPanel
    ''' <summary>
    ''' Kept so ResizeDashboard can rewrite the connection card's row heights after construction.
    ''' </summary>
    Private dashboardConnectionFields As System.Windows.Forms.TableLayoutPanel

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ServerUiStyle.ApplyTo(Me)
        ' Must run after InitializeComponent, because it reparents editors that the designer
        ' created inside lyctrlMaster.
        BuildDashboardLayout()
    End Sub

    Private Sub BuildDashboardLayout()
        SuspendLayout()
        ' The designer layout stays hidden; each editor it held is moved out with
        ' ServerPresentation.Detach and placed in a card instead.
        lyctrlMaster.Visible = False
        FormBorderStyle = Windows.Forms.FormBorderStyle.None
        ControlBox = False
        Text = String.Empty
        WindowState = FormWindowState.Maximized

        dashboardViewport = New Panel() With {
            .Dock = DockStyle.Fill,
            .AutoScroll = False,
            .BackColor = ServerUiStyle.WindowColor,
            .Tag = "WindowSurface"
        }

        ' These starting heights are replaced by the first ResizeDashboard call at the end of this
        ' method; only the third, percent-sized row keeps its style and takes the remaining height
        ' for the grid.
        dashboardLayout = ServerPresentation.Table(1)
        dashboardLayout.Dock = DockStyle.Fill
        dashboardLayout.Tag = "WindowSurface"
        dashboardLayout.Padding = New Padding(12, 6, 12, 6)
        dashboardLayout.RowCount = 3
        dashboardLayout.RowStyles.Add(New RowStyle(SizeType.Absolute, 104))
        dashboardLayout.RowStyles.Add(New RowStyle(SizeType.Absolute, 174))
        dashboardLayout.RowStyles.Add(New RowStyle(SizeType.Percent, 100))

        dashboardLayout.Controls.Add(BuildSummaryCards(), 0, 0)
        dashboardLayout.Controls.Add(BuildConnectionCard(), 0, 1)
        dashboardLayout.Controls.Add(BuildConnectivityCard(), 0, 2)

        ' With AutoHeight off, each editor takes the height of its docked cell or its explicit
        ' size instead of growing with its font.
        For Each field As BaseEdit In New BaseEdit() {txtPort, txtPoolingEnabled, txtPoolingBehavior, txtWaitIntervalSeconds, txtMaxPoolSize, txtPoolTimeoutSeconds, txtSessionTimeoutSeconds, chkIsEnableSSLConnection, chkIsBindToSerialKey, txtBindSerialKey, chkEnableRestart, dtRestartTime}
            field.Properties.AutoHeight = False
        Next

        dashboardViewport.Controls.Add(dashboardLayout)
        Controls.Add(dashboardViewport)
        dashboardViewport.BringToFront()
        ' Hooked only after all cards exist, so the handler's null guard is only needed for calls
        ' that arrive earlier.
        AddHandler dashboardViewport.SizeChanged, AddressOf ResizeDashboard

        ResumeLayout(True)
        ' Applies the compact or normal sizes once immediately, since SizeChanged may not fire if
        ' the viewport already has its final size.
        ResizeDashboard(Me, EventArgs.Empty)
    End Sub

    Private Function BuildSummaryCards() As Control
        Dim summary = ServerPresentation.Table(2)
        summary.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
        summary.Padding = New Padding(0, 0, 0, 8)

        Dim portCard As New ServerCard() With {
            .Dock = DockStyle.Fill,
            .Margin = New Padding(0, 0, 5, 0),
            .Padding = New Padding(10, 8, 10, 8)
        }
        Dim portLayout = ServerPresentation.Table(1)
        portLayout.RowCount = 2
        portLayout.RowStyles.Add(New RowStyle(SizeType.Absolute, 20))
        portLayout.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
        portLayout.Controls.Add(ServerPresentation.Label("Listening port", True), 0, 0)
        ' The port editor is pulled out of the hidden layout before being added to the card.
        ServerPresentation.Detach(lyctrlMaster, txtPort)
        txtPort.Font = New Font("Segoe UI Semibold", 28, FontStyle.Bold)
        txtPort.Properties.Appearance.Font = txtPort.Font
        txtPort.Properties.Appearance.Options.UseFont = True
        txtPort.Properties.Appearance.ForeColor = Color.FromArgb(0, 139, 148)
        txtPort.Properties.Appearance.Options.UseForeColor = True
        ' Repeating the teal colour for the disabled appearance keeps the port readable when the
        ' editor is disabled.
        txtPort.Properties.AppearanceDisabled.ForeColor = Color.FromArgb(0, 139, 148)
        txtPort.Properties.AppearanceDisabled.Options.UseForeColor = True
        txtPort.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        txtPort.Properties.AutoHeight = False
        txtPort.Margin = Padding.Empty
        portLayout.Controls.Add(txtPort, 0, 1)
        portCard.Controls.Add(portLayout)
        summary.Controls.Add(portCard, 0, 0)

        Dim statusCard As New ServerCard() With {
            .Dock = DockStyle.Fill,
            .Margin = New Padding(5, 0, 0, 0),
            .Padding = New Padding(10, 8, 10, 8)
        }
        Dim statusGrid = ServerPresentation.Table(2)
        statusGrid.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
        Dim statusLayout = ServerPresentation.Table(1)
        statusLayout.RowCount = 3
        statusLayout.RowStyles.Add(New RowStyle(SizeType.Absolute, 18))
        statusLayout.RowStyles.Add(New RowStyle(SizeType.Absolute, 24))
        statusLayout.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
        statusLayout.Controls.Add(ServerPresentation.Label("License", True), 0, 0)
        licenseStatusLabel = New ServerStatusBadge() With {.Dock = DockStyle.Left, .Width = 94, .Margin = Padding.Empty}
        statusLayout.Controls.Add(licenseStatusLabel, 0, 1)
        licenseUsersLabel = ServerPresentation.Label(String.Empty, False)
        statusLayout.Controls.Add(licenseUsersLabel, 0, 2)
        statusGrid.Controls.Add(statusLayout, 0, 0)

        Dim actionsLayout = ServerPresentation.Table(1)
        actionsLayout.RowCount = 3
        ' Builds three flat link-style buttons; the name becomes e.g. "licenseActivateLink", and
        ' the command string is what is passed to the parent's RunLicenseCommand.
        For Each commandName In {"Activate", "Details", "Download"}
            ' Copying the loop variable gives each click handler its own command name.
            Dim currentCommand = commandName
            Dim actionLink As New DevExpress.XtraEditors.SimpleButton()
            actionLink.Name = "license" & currentCommand & "Link"
            actionLink.Text = If(currentCommand = "Activate", "Activate License", If(currentCommand = "Details", "License Details", "Download License"))
            actionLink.Dock = DockStyle.Fill
            actionLink.Margin = Padding.Empty
            actionLink.Cursor = Cursors.Hand
            With actionLink
                .ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
                .ImageOptions.Image = ServerCommandIcons.Create(If(currentCommand = "Activate", "biLicense", If(currentCommand = "Details", "biCheckLicenseInformation", "biDownloadLicense")), 22)
                .ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
                .ImageOptions.ImageToTextIndent = 8
                .Appearance.ForeColor = Color.FromArgb(37, 99, 235)
                .Appearance.Options.UseForeColor = True
                .Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
                .Appearance.Options.UseTextOptions = True
                .AppearanceHovered.FontStyleDelta = FontStyle.Underline
                .AppearanceHovered.Options.UseFont = True
                .AppearancePressed.FontStyleDelta = FontStyle.Underline
                .AppearancePressed.Options.UseFont = True
                ' The click does nothing unless the form's MDI parent is an svr00000, so the
                ' buttons are inert when the form is shown any other way.
                AddHandler .Click, Sub(sender, args)
                                       Dim currentWindow = TryCast(MdiParent, svr00000)
                                       If currentWindow IsNot Nothing Then
                                           currentWindow.RunLicenseCommand(currentCommand)
                                       End If
                                   End Sub
            End With
            ' Each pass adds a one-third row, and placing the button at row Controls.Count puts
            ' the three buttons in rows 0, 1 and 2.
            actionsLayout.RowStyles.Add(New RowStyle(SizeType.Percent, 100 / 3))
            actionsLayout.Controls.Add(actionLink, 0, actionsLayout.Controls.Count)
        Next
        statusGrid.Controls.Add(actionsLayout, 1, 0)
        statusCard.Controls.Add(statusGrid)
        summary.Controls.Add(statusCard, 1, 0)

        Return summary
    End Function

    Private Function BuildConnectionCard() As Control
        Dim panel = New ServerCard() With {.Dock = DockStyle.Fill, .Margin = New Padding(0, 0, 0, 6), .Padding = New Padding(10, 6, 10, 6)}
        Dim body = ServerPresentation.Table(1)
        ' Row order here matters: ResizeDashboard sets rows 0 to 3 from its arrays and row 4 from
        ' hasOptions.
        dashboardConnectionFields = body
        body.RowCount = 5
        body.RowStyles.Add(New RowStyle(SizeType.Absolute, 24))
        body.RowStyles.Add(New RowStyle(SizeType.Absolute, 27))
        body.RowStyles.Add(New RowStyle(SizeType.Absolute, 48))
        body.RowStyles.Add(New RowStyle(SizeType.Absolute, 35))
        ' The optional-settings row starts collapsed; ResizeDashboard raises it to 28 when serial
        ' binding or auto-restart is enabled.
        body.RowStyles.Add(New RowStyle(SizeType.Absolute, 0))
        body.Controls.Add(ServerPresentation.Label("Connection settings", True), 0, 0)

        Dim autoConnectRow = ServerPresentation.Table(2)
        autoConnectRow.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
        ServerPresentation.Detach(lyctrlMaster, txtPoolingEnabled)
        autoConnectRow.Controls.Add(txtPoolingEnabled, 0, 0)
        Dim timeoutRow = ServerPresentation.Table(2)
        timeoutRow.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
        ' Splits the right half between the caption and the timeout editor, giving the caption the
        ' larger share.
        timeoutRow.ColumnStyles(0).Width = 60
        timeoutRow.ColumnStyles(1).Width = 40
        ServerPresentation.Detach(lyctrlMaster, txtSessionTimeoutSeconds)
        timeoutRow.Controls.Add(ServerPresentation.Label("Session Timeout Seconds", False), 0, 0)
        timeoutRow.Controls.Add(txtSessionTimeoutSeconds, 1, 0)
        autoConnectRow.Controls.Add(timeoutRow, 1, 0)
        body.Controls.Add(autoConnectRow, 0, 1)

        Dim poolingRow = ServerPresentation.Table(4)
        poolingRow.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
        Dim poolingFields As Control() = {txtPoolingBehavior, txtWaitIntervalSeconds, txtMaxPoolSize, txtPoolTimeoutSeconds}
        Dim poolingNames = {"Pooling Behaviour", "Wait Interval Seconds", "Max Pool Size", "Pool Timeout Seconds"}
        ' poolingFields and poolingNames are matched by index, so both arrays must keep the same
        ' order and length.
        For i = 0 To poolingFields.Length - 1
            ServerPresentation.Detach(lyctrlMaster, poolingFields(i))
            poolingRow.Controls.Add(ServerPresentation.Field(poolingNames(i), poolingFields(i)), i, 0)
        Next
        body.Controls.Add(poolingRow, 0, 2)
        ServerPresentation.Detach(lyctrlMaster, chkIsEnableSSLConnection)
        body.Controls.Add(chkIsEnableSSLConnection, 0, 3)

        ' WrapContents is off, so the four 170-pixel fields stay on one line within the single
        ' 28-pixel row.
        optionalSettings = New FlowLayoutPanel() With {.Dock = DockStyle.Fill, .AutoSize = True, .WrapContents = False, .Margin = Padding.Empty}
        For Each optionalField As Control In New Control() {chkIsBindToSerialKey, txtBindSerialKey, chkEnableRestart, dtRestartTime}
            ServerPresentation.Detach(lyctrlMaster, optionalField)
            optionalField.Dock = DockStyle.None
            optionalField.Width = 170
            optionalField.Height = 20
            optionalField.Margin = New Padding(0, 1, 6, 1)
            ' Hidden here; UpdateOptionalSettings decides which pairs become visible after the
            ' data is loaded.
            optionalField.Visible = False
            optionalSettings.Controls.Add(optionalField)
        Next
        body.Controls.Add(optionalSettings, 0, 4)

        panel.Controls.Add(body)
        Return panel
    End Function


    Private Function BuildConnectivityCard() As Control
        Dim panel = New ServerCard() With {.Dock = DockStyle.Fill, .Padding = New Padding(10, 6, 10, 6)}
        Dim body = ServerPresentation.Table(1)
        body.RowCount = 3
        body.RowStyles.Add(New RowStyle(SizeType.Absolute, 20))
        body.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
        body.RowStyles.Add(New RowStyle(SizeType.Absolute, 24))
        body.Controls.Add(ServerPresentation.Label("Connectivity information", True), 0, 0)
        ' The grid leaves the hidden layout, and its built-in navigator is switched off in favour
        ' of the separate navigator below.
        ServerPresentation.Detach(lyctrlMaster, grdMaster)
        grdMaster.Margin = Padding.Empty
        grdMaster.Tag = "CompactGrid"
        gvMaster.OptionsView.ColumnAutoWidth = True
        gvMaster.RowHeight = 22
        gvMaster.ColumnPanelRowHeight = 24
        grdMaster.UseEmbeddedNavigator = False
        body.Controls.Add(grdMaster, 0, 1)

        ' A standalone navigator bound to grdMaster; its text format is copied from the grid's
        ' embedded navigator so the record counter reads the same way.
        Dim navigator As New DevExpress.XtraEditors.ControlNavigator() With {.Name = "dashboardNavigator", .Dock = DockStyle.Left, .Width = 260}
        navigator.AutoSize = False
        navigator.Margin = Padding.Empty
        navigator.NavigatableControl = grdMaster
        navigator.TextLocation = DevExpress.XtraEditors.NavigatorButtonsTextLocation.End
        navigator.TextStringFormat = grdMaster.EmbeddedNavigator.TextStringFormat
        With navigator
            ' Editing buttons are hidden, leaving only record navigation.
            .Buttons.Append.Visible = False
            .Buttons.Remove.Visible = False
            .Buttons.Edit.Visible = False
            .Buttons.EndEdit.Visible = False
            .Buttons.CancelEdit.Visible = False
        End With
        body.Controls.Add(navigator, 0, 2)

        panel.Controls.Add(body)
        Return panel
    End Function

    Protected Overrides Sub OnLoad(e As EventArgs)
        ' MyBase.OnLoad raises Load, which runs LoadData; UpdateOptionalSettings must follow it
        ' because it reads the group visibilities LoadData sets.
        MyBase.OnLoad(e)
        UpdateOptionalSettings()
    End Sub

    Friend Sub UpdateOptionalSettings()
        ' Each checkbox and its editor are shown together, only when the matching layout group's
        ' visibility is Always.
        chkIsBindToSerialKey.Visible = lcgSerial.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        txtBindSerialKey.Visible = chkIsBindToSerialKey.Visible
        chkEnableRestart.Visible = lcgAutoRestart.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        dtRestartTime.Visible = chkEnableRestart.Visible
        ' Re-running the resize makes the connection card grow or shrink by 28 pixels to match the
        ' new option state.
        ResizeDashboard(Me, EventArgs.Empty)
    End Sub

    Private Sub ResizeDashboard(sender As Object, e As EventArgs)
        ' Guards calls made before BuildDashboardLayout has created both tables.
        If dashboardLayout Is Nothing OrElse dashboardConnectionFields Is Nothing Then Return
        ' Example: a viewport 400 pixels high is compact, giving port font 22, summary row 80,
        ' connection rows 20/22/42/22, and a connection card of 124, or 152 with options.
        Dim compact = dashboardViewport.ClientSize.Height < 410
        Dim portFontSize = If(compact, 22, 28)
        ' The font is only recreated when the size actually changes, so ordinary resizes do not
        ' allocate new fonts.
        If txtPort.Font.SizeInPoints <> portFontSize Then
            txtPort.Font = New Font("Segoe UI Semibold", portFontSize, FontStyle.Bold)
            txtPort.Properties.Appearance.Font = txtPort.Font
        End If

        Dim hasOptions = lcgSerial.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always OrElse lcgAutoRestart.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        dashboardLayout.RowStyles(0).Height = If(compact, 80, 96)
        ' The extra 28 pixels matches the height given to the optional row in the connection card
        ' below.
        dashboardLayout.RowStyles(1).Height = If(compact, 124, 160) + (If(hasOptions, 28, 0))
        Dim connectionRows = If(compact, {20, 22, 42, 22}, {22, 26, 46, 28})
        For i = 0 To connectionRows.Length - 1
            dashboardConnectionFields.RowStyles(i).Height = connectionRows(i)
        Next
        ' Height 0 collapses the flow panel row entirely when neither serial binding nor
        ' auto-restart is shown.
        dashboardConnectionFields.RowStyles(4).Height = If(hasOptions, 28, 0)
    End Sub

    Friend Sub UpdateLicenseSummary(status As String, userCount As String)
        ' Calls made before the summary card exists are ignored.
        If licenseStatusLabel IsNot Nothing Then
            licenseStatusLabel.Text = If(String.IsNullOrWhiteSpace(status), "Evaluation", status)
            ' Only the status "Valid" (any case) is shown green and positive; anything else,
            ' including the blank "Evaluation" fallback, is amber.
            licenseStatusLabel.ForeColor = If(String.Equals(status, "Valid", StringComparison.OrdinalIgnoreCase), Color.FromArgb(0, 125, 83), Color.FromArgb(180, 100, 20))
            DirectCast(licenseStatusLabel, ServerStatusBadge).IsPositive = String.Equals(status, "Valid", StringComparison.OrdinalIgnoreCase)
            licenseStatusLabel.Invalidate()
            licenseStatusLabel.Dock = System.Windows.Forms.DockStyle.Left
            licenseStatusLabel.Width = 104
            licenseStatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            ' A blank user count is shown as "0 users".
            licenseUsersLabel.Text = If(String.IsNullOrWhiteSpace(userCount), "0", userCount) & " users"
        End If
    End Sub

    Friend Sub RefreshSavedSettings()
        ' The port text is put back in the Finally block, so the displayed port keeps its current
        ' value even if LoadData throws or reads a different ServerPort; the exception still
        ' propagates.
        Dim selectedPort = txtPort.Text

        Try
            LoadData()
        Finally
            txtPort.Text = selectedPort
        End Try

        ' Passing False refreshes bound values only, without signalling a schema change to the
        ' bound controls.
        bsMaster.ResetBindings(False)
        bsDetail.ResetBindings(False)
        UpdateOptionalSettings()

        ' Re-maximizes only when this form is the active MDI child, leaving it untouched when it
        ' sits behind another child.
        If MdiParent IsNot Nothing AndAlso Object.ReferenceEquals(MdiParent.ActiveMdiChild, Me) Then
            WindowState = FormWindowState.Maximized
        End If
    End Sub

    Private Sub LoadData()
        ' The connection file path is built as the application directory, a backslash, the
        ' assembly name and ".daConnections".
        Dim clsCurrentConnection As New SmartDaConnection(String.Format("{0}\{1}{2}", My.Application.Info.DirectoryPath, My.Application.Info.AssemblyName, ".daConnections"))

        ' Both tables are cleared first so repeated loads replace rows instead of adding
        ' duplicates.
        dsMaster.Tables("ConnectionMaster").Rows.Clear()
        dsMaster.Tables("ConnectionDetail").Rows.Clear()

        For Each r As DataRow In clsCurrentConnection.DtMaster.Rows
            ' ImportRow copies each row into the form's own table, so later edits here do not
            ' change the source table.
            dsMaster.Tables("ConnectionMaster").ImportRow(r)
        Next

        For Each r As DataRow In clsCurrentConnection.DtConnection.Rows
            dsMaster.Tables("ConnectionDetail").ImportRow(r)
        Next

        txtPort.Text = SmartServerEmbeddedDB.Instance.ServerPort
        txtSessionTimeoutSeconds.EditValue = SmartServerEmbeddedDB.Instance.SessionTimeoutSeconds
        ' LoadData only sets the group visibilities; callers must follow with
        ' UpdateOptionalSettings for the optional fields and row heights to match.
        If SmartServerEmbeddedDB.Instance.IsBindSerialKey() Then
            lcgSerial.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
            chkIsBindToSerialKey.CheckState = CheckState.Checked
        Else
            lcgSerial.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            chkIsBindToSerialKey.CheckState = CheckState.Unchecked
        End If
        txtBindSerialKey.Text = SmartServerEmbeddedDB.Instance.BindSerialKey

        If SmartServerEmbeddedDB.Instance.IsEnableSSLConnection() Then
            chkIsEnableSSLConnection.CheckState = CheckState.Checked
        Else
            chkIsEnableSSLConnection.CheckState = CheckState.Unchecked
        End If

        If SmartServerEmbeddedDB.Instance.IsEnableRestartApplication Then
            lcgAutoRestart.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
            chkEnableRestart.CheckState = CheckState.Checked
        Else
            lcgAutoRestart.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            chkEnableRestart.CheckState = CheckState.Unchecked
        End If

        dtRestartTime.EditValue = SmartServerEmbeddedDB.Instance.RestartTime
    End Sub

    Private Sub svr50010CurrentConnectionStatus_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Runs during MyBase.OnLoad, before the override calls UpdateOptionalSettings.
        LoadData()
    End Sub

End Class
