''' <summary>
''' Clones the running application's folder once for each port in a user-chosen range, giving every
''' port its own socket folder with its own port setting. The constructor replaces the designer
''' layout with a card-based table layout built from the designer's own controls, then applies
''' shared styling. Read-only properties expose the current inputs, and DoCreateSocket reads them
''' again at each use during a run. Each port is handled in order: folder creation, copy, port
''' rewrite in the copied data file, then optional shortcut and startup entries. Each result goes to
''' the log list and the progress bar.
''' </summary>
Public Class svr50060SocketNew

    ''' <summary>
    ''' Order matters here. The font is set before the layout is built because
    ''' PrepareSocketCreationControl copies Me.Font into every control. The BackColorChanged handler
    ''' is attached before ServerUiStyle.ApplyTo, so any back-color change made there already
    ''' refreshes the log and buttons. Button styling runs last so its colors are the final ones.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.AutoScaleDimensions = CurrentAutoScaleDimensions
        BuildSocketCreationLayout()
        AddHandler Me.BackColorChanged, Sub() ApplySocketCreationSurfaceColors()
        ServerUiStyle.ApplyTo(Me)
        StyleSocketCreationButtons()
    End Sub

    Private Sub BuildSocketCreationLayout()
        ' The accept and cancel button assignments are captured up front and assigned again once
        ' the controls are moved into the new table, so Enter and Escape keep the buttons they had
        ' from the designer.
        Dim savedCancelButton As System.Windows.Forms.IButtonControl = Me.CancelButton
        Dim savedAcceptButton As System.Windows.Forms.IButtonControl = Me.AcceptButton
        ' Layout is suspended on both the form and pnlMain while the controls are reparented; the
        ' Finally resumes both even if building a card throws.
        Me.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        Try
            Me.ClientSize = New System.Drawing.Size(894, 660)
            Me.MinimumSize = Me.SizeFromClientSize(New System.Drawing.Size(760, 560))
            Me.ShowInTaskbar = False
            Me.AutoScroll = False
            Me.pnlMain.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
            Me.pnlMain.Padding = New System.Windows.Forms.Padding(16)

            ' Single-column root table with five rows: a 48 px heading, the 168 px location card,
            ' the 142 px shortcut card, the process card taking all remaining height, and a 48 px
            ' footer.
            Dim root As System.Windows.Forms.TableLayoutPanel = ServerPresentation.Table(1)
            root.Name = "socketCreationContent"
            root.Tag = "WindowSurface"
            root.RowCount = 5
            root.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 48.0F))
            root.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 168.0F))
            root.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 142.0F))
            root.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0F))
            root.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 48.0F))
            root.Controls.Add(BuildSocketCreationHeading(), 0, 0)
            root.Controls.Add(BuildSocketLocationCard(), 0, 1)
            root.Controls.Add(BuildSocketShortcutCard(), 0, 2)
            root.Controls.Add(BuildSocketProcessCard(), 0, 3)
            root.Controls.Add(BuildSocketCreationFooter(), 0, 4)
            Me.pnlMain.Controls.Add(root)
            root.BringToFront()
            Me.CancelButton = savedCancelButton
            Me.AcceptButton = savedAcceptButton
        Finally
            Me.pnlMain.ResumeLayout(True)
            Me.ResumeLayout(True)
        End Try
    End Sub

    ''' <summary>
    ''' Two-row heading: a 24 px bold title row and a subtitle row filling the rest of the 48 px
    ''' root row.
    ''' </summary>
    Private Function BuildSocketCreationHeading() As System.Windows.Forms.Control
        Dim panel As System.Windows.Forms.TableLayoutPanel = ServerPresentation.Table(1)
        panel.RowCount = 2
        panel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0F))
        panel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0F))
        panel.Tag = "WindowSurface"
        panel.Controls.Add(ServerPresentation.Label("Create a new server socket", True), 0, 0)
        Dim subtitle As System.Windows.Forms.Label = ServerPresentation.Label("Choose a folder and port range, then create the socket.", False)
        subtitle.Name = "lblMutedSocketCreationSubtitle"
        panel.Controls.Add(subtitle, 0, 1)
        Return panel
    End Function

    ''' <summary>
    ''' Location card: a 24 px caption row, then three equal rows for the target folder, the port
    ''' range and the folder name.
    ''' </summary>
    Private Function BuildSocketLocationCard() As System.Windows.Forms.Control
        Dim card As New ServerCard() With {
            .Name = "socketLocationCard",
            .Dock = System.Windows.Forms.DockStyle.Fill,
            .Padding = New System.Windows.Forms.Padding(12, 8, 12, 8),
            .Margin = New System.Windows.Forms.Padding(0, 0, 0, 10)
        }
        Dim fields As System.Windows.Forms.TableLayoutPanel = ServerPresentation.Table(1)
        fields.RowCount = 4
        fields.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0F))
        For index As Integer = 0 To 2
            fields.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.3333321F))
        Next
        fields.Controls.Add(ServerPresentation.Label("Socket details", True), 0, 0)
        fields.Controls.Add(SocketCreationField(LabelControl8, txtDataFilePath, "Create socket in"), 0, 1)
        ' Port-range row: a 156 px caption column, the same width SocketCreationField gives its
        ' captions so the three captions line up, then 124 px From box, 32 px separator label, 124
        ' px To box and an empty stretching column.
        Dim portRange As System.Windows.Forms.TableLayoutPanel = ServerPresentation.Table(5)
        portRange.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0F))
        portRange.ColumnStyles.Clear()
        portRange.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 156.0F))
        portRange.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 124.0F))
        portRange.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 32.0F))
        portRange.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 124.0F))
        portRange.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0F))
        ' Each control is prepared before its text, alignment or margin is set, because
        ' PrepareSocketCreationControl resets margins; LabelControl4's margin below is set after
        ' preparing it for the same reason.
        PrepareSocketCreationControl(LabelControl1)
        LabelControl1.Text = "Port number range"
        PrepareSocketCreationControl(txtPortNumberFrom)
        PrepareSocketCreationControl(LabelControl2)
        LabelControl2.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        PrepareSocketCreationControl(txtPortNumberTo)
        portRange.Controls.Add(LabelControl1, 0, 0)
        portRange.Controls.Add(txtPortNumberFrom, 1, 0)
        portRange.Controls.Add(LabelControl2, 2, 0)
        portRange.Controls.Add(txtPortNumberTo, 3, 0)
        fields.Controls.Add(portRange, 0, 2)
        ' The folder-name field gets a third 108 px column holding the "+ port number" suffix,
        ' since each port is appended to this name when folders are created.
        Dim folderField As System.Windows.Forms.TableLayoutPanel = SocketCreationField(LabelControl3, txtSocketFolderName, "Socket folder name")
        folderField.ColumnCount = 3
        folderField.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 108.0F))
        PrepareSocketCreationControl(LabelControl4)
        LabelControl4.Text = "+ port number"
        LabelControl4.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        folderField.Controls.Add(LabelControl4, 2, 0)
        fields.Controls.Add(folderField, 0, 3)
        card.Controls.Add(fields)
        Return card
    End Function

    ''' <summary>
    ''' Shortcut card: a 24 px caption, two 26 px checkbox rows, and the shortcut directory picker
    ''' in the remaining height.
    ''' </summary>
    Private Function BuildSocketShortcutCard() As System.Windows.Forms.Control
        Dim card As New ServerCard() With {
            .Name = "socketShortcutCard",
            .Dock = System.Windows.Forms.DockStyle.Fill,
            .Padding = New System.Windows.Forms.Padding(12, 8, 12, 8),
            .Margin = New System.Windows.Forms.Padding(0, 0, 0, 10)
        }
        Dim options As System.Windows.Forms.TableLayoutPanel = ServerPresentation.Table(1)
        options.RowCount = 4
        options.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0F))
        options.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0F))
        options.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0F))
        options.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0F))
        options.Controls.Add(ServerPresentation.Label("Startup and shortcuts", True), 0, 0)
        PrepareSocketCreationControl(chkIsCreateStartup)
        chkIsCreateStartup.Properties.Caption = "Start the socket service automatically when Windows starts"
        options.Controls.Add(chkIsCreateStartup, 0, 1)
        PrepareSocketCreationControl(chkIsCreateShortcut)
        chkIsCreateShortcut.Properties.Caption = "Create a shortcut"
        options.Controls.Add(chkIsCreateShortcut, 0, 2)
        options.Controls.Add(SocketCreationField(LabelControl5, txtShortcutFilePath, "Shortcut directory"), 0, 3)
        card.Controls.Add(options)
        Return card
    End Function

    ''' <summary>
    ''' Process card: a 24 px caption, the log list filling the middle, a 26 px status label and an
    ''' 18 px progress bar at the bottom.
    ''' </summary>
    Private Function BuildSocketProcessCard() As System.Windows.Forms.Control
        Dim card As New ServerCard() With {
            .Name = "socketProcessCard",
            .Dock = System.Windows.Forms.DockStyle.Fill,
            .Padding = New System.Windows.Forms.Padding(12, 8, 12, 10)
        }
        Dim process As System.Windows.Forms.TableLayoutPanel = ServerPresentation.Table(1)
        process.RowCount = 4
        process.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0F))
        process.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0F))
        process.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0F))
        process.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 18.0F))
        PrepareSocketCreationControl(LabelControl6)
        LabelControl6.Text = "Process status"
        LabelControl6.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        process.Controls.Add(LabelControl6, 0, 0)
        PrepareSocketCreationControl(lbLog)
        lbLog.Margin = System.Windows.Forms.Padding.Empty
        ' Colors are set together with their Use flags so the appearance overrides the skin;
        ' ApplySocketCreationSurfaceColors sets the same two colors again when the form's back
        ' color changes.
        lbLog.Appearance.BackColor = ServerUiStyle.SurfaceColor
        lbLog.Appearance.ForeColor = ServerUiStyle.TextColor
        lbLog.Appearance.Font = Me.Font
        lbLog.Appearance.Options.UseBackColor = True
        lbLog.Appearance.Options.UseForeColor = True
        lbLog.Appearance.Options.UseFont = True
        lbLog.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        process.Controls.Add(lbLog, 0, 1)
        ' Autosize is off and trimming uses an ellipsis, so long per-port wait messages are cut to
        ' the row instead of resizing the label.
        PrepareSocketCreationControl(lblConnectStatus2)
        lblConnectStatus2.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        lblConnectStatus2.Appearance.TextOptions.Trimming = DevExpress.Utils.Trimming.EllipsisCharacter
        process.Controls.Add(lblConnectStatus2, 0, 2)
        PrepareSocketCreationControl(pbarRestore)
        pbarRestore.Margin = System.Windows.Forms.Padding.Empty
        process.Controls.Add(pbarRestore, 0, 3)
        card.Controls.Add(process)
        Return card
    End Function

    ''' <summary>
    ''' Footer: the 180 px open-startup-folder button at left, an empty stretching column, then the
    ''' 216 px create button and the 88 px exit button on the right.
    ''' </summary>
    Private Function BuildSocketCreationFooter() As System.Windows.Forms.Control
        Dim footer As System.Windows.Forms.TableLayoutPanel = ServerPresentation.Table(4)
        footer.Name = "socketCreationFooter"
        footer.Tag = "WindowSurface"
        footer.Padding = New System.Windows.Forms.Padding(0, 10, 0, 0)
        footer.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0F))
        footer.ColumnStyles.Clear()
        footer.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 180.0F))
        footer.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0F))
        footer.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 216.0F))
        footer.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 88.0F))
        PrepareSocketCreationControl(btnOpenStartupDirectory)
        PrepareSocketCreationControl(btnCreateSocket)
        PrepareSocketCreationControl(btnExit)
        btnOpenStartupDirectory.Margin = System.Windows.Forms.Padding.Empty
        btnCreateSocket.Margin = New System.Windows.Forms.Padding(0, 0, 8, 0)
        btnExit.Margin = System.Windows.Forms.Padding.Empty
        btnCreateSocket.Text = "Create DynaMod Socket"
        footer.Controls.Add(btnOpenStartupDirectory, 0, 0)
        footer.Controls.Add(btnCreateSocket, 2, 0)
        footer.Controls.Add(btnExit, 3, 0)
        Return footer
    End Function

    ''' <summary>
    ''' Returns a two-column row with the caption in a fixed 156 px column and the editor beside it.
    ''' Both controls are prepared here, so a caller that changes margins or adds columns must do it
    ''' afterwards on the returned panel.
    ''' </summary>
    Private Function SocketCreationField(ByVal caption As DevExpress.XtraEditors.LabelControl, ByVal editor As System.Windows.Forms.Control, ByVal text As String) As System.Windows.Forms.TableLayoutPanel
        Dim panel As System.Windows.Forms.TableLayoutPanel = ServerPresentation.Table(2)
        panel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0F))
        panel.ColumnStyles(0).SizeType = System.Windows.Forms.SizeType.Absolute
        panel.ColumnStyles(0).Width = 156.0F
        PrepareSocketCreationControl(caption)
        PrepareSocketCreationControl(editor)
        caption.Text = text
        panel.Controls.Add(caption, 0, 0)
        panel.Controls.Add(editor, 1, 0)
        Return panel
    End Function

    ''' <summary>
    ''' Detaches a designer control from its current parent and makes it fill its table cell, with a
    ''' 4 px top and bottom margin and the form font. Labels lose autosize and margin and are
    ''' centered vertically. DevExpress editors get AutoHeight off so they stretch to the row
    ''' height.
    ''' </summary>
    Private Sub PrepareSocketCreationControl(ByVal control As System.Windows.Forms.Control)
        control.Parent = Nothing
        control.Dock = System.Windows.Forms.DockStyle.Fill
        control.Margin = New System.Windows.Forms.Padding(0, 4, 0, 4)
        control.Font = Me.Font
        Dim label As DevExpress.XtraEditors.LabelControl = TryCast(control, DevExpress.XtraEditors.LabelControl)
        If label IsNot Nothing Then
            label.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
            label.Margin = System.Windows.Forms.Padding.Empty
            label.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        End If
        Dim edit As DevExpress.XtraEditors.BaseEdit = TryCast(control, DevExpress.XtraEditors.BaseEdit)
        If edit IsNot Nothing Then
            edit.Properties.AutoHeight = False
        End If
    End Sub

    ''' <summary>
    ''' All three footer buttons get the hand cursor, no image and the surface colors. The create
    ''' button then gets its own fixed normal and hover colors, and the open-startup-folder button
    ''' gets an 18 px icon from ServerCommandIcons.
    ''' </summary>
    Private Sub StyleSocketCreationButtons()
        For Each button As DevExpress.XtraEditors.SimpleButton In New DevExpress.XtraEditors.SimpleButton() {btnOpenStartupDirectory, btnCreateSocket, btnExit}
            button.Cursor = System.Windows.Forms.Cursors.Hand
            button.ImageOptions.Image = Nothing
            button.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
            button.Appearance.BackColor = ServerUiStyle.SurfaceColor
            button.Appearance.ForeColor = ServerUiStyle.TextColor
            button.Appearance.Options.UseBackColor = True
            button.Appearance.Options.UseForeColor = True
        Next
        btnCreateSocket.Appearance.BackColor = System.Drawing.Color.FromArgb(0, 139, 148)
        btnCreateSocket.Appearance.ForeColor = System.Drawing.Color.White
        btnCreateSocket.AppearanceHovered.BackColor = System.Drawing.Color.FromArgb(0, 121, 130)
        btnCreateSocket.AppearanceHovered.ForeColor = System.Drawing.Color.White
        btnCreateSocket.AppearanceHovered.Options.UseBackColor = True
        btnCreateSocket.AppearanceHovered.Options.UseForeColor = True
        btnOpenStartupDirectory.ImageOptions.Image = ServerCommandIcons.Create("btnSocketAddDesktopShortcut", 18)
    End Sub

    ''' <summary>
    ''' btnCreateSocket is left out so its fixed accent colors survive a back-color change.
    ''' </summary>
    Private Sub ApplySocketCreationSurfaceColors()
        lbLog.Appearance.BackColor = ServerUiStyle.SurfaceColor
        lbLog.Appearance.ForeColor = ServerUiStyle.TextColor
        For Each button As DevExpress.XtraEditors.SimpleButton In New DevExpress.XtraEditors.SimpleButton() {btnOpenStartupDirectory, btnExit}
            button.Appearance.BackColor = ServerUiStyle.SurfaceColor
            button.Appearance.ForeColor = ServerUiStyle.TextColor
        Next
    End Sub

    ''' <summary>
    ''' These properties read the controls on every access rather than caching. DoCreateSocket calls
    ''' them many times per run, and the inputs are disabled during the run so the values stay the
    ''' same.
    ''' </summary>
    Public ReadOnly Property DirectoryForNewSocket As String
        Get
            Return txtDataFilePath.Text
        End Get
    End Property

    Public ReadOnly Property PortNumberFrom As Integer
        Get
            ' Converted with Convert.ToInt32 on each read; an editor value that is not numeric
            ' throws here.
            Return Convert.ToInt32(txtPortNumberFrom.EditValue)
        End Get
    End Property

    Public ReadOnly Property PortNumberTo As Integer
        Get
            Return Convert.ToInt32(txtPortNumberTo.EditValue)
        End Get
    End Property

    Public ReadOnly Property SocketFolderName As String
        Get
            ' Trimmed, so surrounding spaces do not reach the folder and shortcut names; the
            ' directory paths are used as typed.
            Return txtSocketFolderName.Text.Trim
        End Get
    End Property

    Public ReadOnly Property IsAddToStartup As Boolean
        Get
            Return chkIsCreateStartup.Checked
        End Get
    End Property

    Public ReadOnly Property IsCreateShortcut As Boolean
        Get
            Return chkIsCreateShortcut.Checked
        End Get
    End Property

    Public ReadOnly Property DirectoryForShortcut As String
        Get
            Return txtShortcutFilePath.Text
        End Get
    End Property

    ''' <summary>
    ''' Clicking the text and clicking its edit button both open the same folder picker.
    ''' </summary>
    Private Sub txtDataFilePath_ButtonClick_1(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles txtDataFilePath.ButtonClick
        DoSelectSocketFilePath()
    End Sub

    Private Sub txtDataFilePath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDataFilePath.Click
        DoSelectSocketFilePath()
    End Sub

    Private Sub txtShortcutFilePath_ButtonClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles txtShortcutFilePath.ButtonClick
        DoSelectShortcutFilePath()
    End Sub

    Private Sub txtShortcutFilePath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtShortcutFilePath.Click
        DoSelectShortcutFilePath()
    End Sub

    Private Sub btnCreateSocket_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreateSocket.Click
        DoCreateSocket()
    End Sub

    ''' <summary>
    ''' fbDlg is shared with the shortcut picker. The path changes only on OK, so cancelling keeps
    ''' the previous value.
    ''' </summary>
    Private Sub DoSelectSocketFilePath()
        If fbDlg.ShowDialog() = DialogResult.OK Then
            txtDataFilePath.EditValue = fbDlg.SelectedPath
        End If
    End Sub

    Private Sub DoSelectShortcutFilePath()
        If fbDlg.ShowDialog() = DialogResult.OK Then
            txtShortcutFilePath.EditValue = fbDlg.SelectedPath
        End If
    End Sub

    ''' <summary>
    ''' Validates the range, makes sure the base directory and any requested shortcut directory
    ''' exist, asks for confirmation, then processes each port in order. A failure on one port is
    ''' logged and the loop moves on, so one run can leave some ports created and others not.
    ''' </summary>
    Private Sub DoCreateSocket()
        ' Equal values are allowed and give a single port. Only From above To is rejected, and
        ' focus returns to the From box.
        If Me.PortNumberFrom > Me.PortNumberTo Then
            txtPortNumberFrom.Focus()
            ServerMessageBox.Show("Port Number From cannot greater than Port Number To.", "Create DynaMod Server Socket", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If


        ' The base directories are created before the confirmation prompt, so they exist even if
        ' the user answers No. An empty or invalid path makes CreateDirectory throw; its message
        ' is shown and nothing else runs.
        Try
            If IO.Directory.Exists(DirectoryForNewSocket) = False Then
                IO.Directory.CreateDirectory(DirectoryForNewSocket)
            End If
            ' The shortcut directory is checked only when a shortcut is requested.
            If IsCreateShortcut AndAlso IO.Directory.Exists(DirectoryForShortcut) = False Then
                IO.Directory.CreateDirectory(DirectoryForShortcut)
            End If
        Catch ex As Exception
            ServerMessageBox.Show(ex.Message, "Create DynaMod Server Socket", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            Exit Sub
        End Try

        If ServerPrompts.ConfirmSocketCreation(Me, PortNumberFrom, PortNumberTo) = System.Windows.Forms.DialogResult.Yes Then
            lbLog.Items.Clear()
            ' One progress step per port: 8000 to 8002 gives a maximum of 3. Position advances at
            ' the top of each iteration, before any Continue For, so the bar reaches its maximum
            ' even when ports fail.
            pbarRestore.Properties.Maximum = PortNumberTo - PortNumberFrom + 1
            pbarRestore.Position = 0
            Dim sFolder As String
            ' RefreshLabelStatus calls Application.DoEvents, which would otherwise let the user
            ' click Create again or edit values mid-run, so the inputs are disabled first. The
            ' Finally enables them again even if the loop throws.
            SetSocketInputsEnabled(False)
            Try
                For iPortNumber As Integer = PortNumberFrom To PortNumberTo
                    pbarRestore.Position += 1
                    RefreshLabelStatus(String.Format("Please wait while creating socket [{0} {1}]...", Me.SocketFolderName, iPortNumber), True)
                    ' e.g. "C:\EldeNix" with "DynaMod Server Socket" and port 8000 gives
                    ' "C:\EldeNix\DynaMod Server Socket 8000".
                    sFolder = String.Concat(DirectoryForNewSocket, "\", SocketFolderName, " ", iPortNumber)
                    ' An existing folder is never overwritten: that port is logged and skipped, so
                    ' running the same range again leaves earlier sockets untouched.
                    If IO.Directory.Exists(sFolder) = True Then
                        lbLog.Items.Add(String.Format("Process failed. Socket directory already exists. [{0} {1}]", SocketFolderName, iPortNumber))
                        Continue For
                    End If
                    Try
                        ' If creation fails, for example because of characters a folder name
                        ' cannot hold, nothing exists yet to clean up, so the port is only logged.
                        IO.Directory.CreateDirectory(sFolder)
                    Catch ex As Exception
                        lbLog.Items.Add(String.Format("Process failed due to unable create socket directory. Error: {0} [{1} {2}]", ex.Message, SocketFolderName, iPortNumber))
                        Continue For
                    End Try
                    Dim IMSServerData As String
                    Try
                        ' The whole startup folder of the application is copied into the new empty
                        ' folder. The copied data file is then loaded as an XML DataSet,
                        ' ServerPort in every AcServerApplication row is set to this port, and the
                        ' file is written back. A missing file or table, or a failed copy, ends in
                        ' the Catch below.
                        My.Computer.FileSystem.CopyDirectory(Application.StartupPath, sFolder)
                        IMSServerData = String.Concat(sFolder, "\", "SmartIMSServer", ".dat")
                        Dim dsMaster As New System.Data.DataSet
                        dsMaster.ReadXml(IMSServerData)
                        For Each dr As System.Data.DataRow In dsMaster.Tables("AcServerApplication").Rows
                            dr.Item("ServerPort") = iPortNumber.ToString
                        Next
                        dsMaster.Tables("AcServerApplication").AcceptChanges()
                        dsMaster.WriteXml(IMSServerData)
                        lbLog.Items.Add(String.Format("Socket successfully created for [{0} {1}].", SocketFolderName, iPortNumber))
                    Catch ex As Exception
                        lbLog.Items.Add(String.Format("Process failed due to unable copy files to socket directory. Error: {0} [{1} {2}]", ex.Message, SocketFolderName, iPortNumber))
                        ' The half-built folder is removed recursively so a later run will not
                        ' skip this port as already existing. A failed delete is ignored and only
                        ' the copy error is logged.
                        Try
                            IO.Directory.Delete(sFolder, True)
                        Catch
                        End Try
                        Continue For
                    End Try
                    ' Create Shortcut
                    Try
                        ' The shortcut is named from the folder name and the port, for example
                        ' "Socket 8000", and points at the socket folder. If it fails, Continue
                        ' For skips the startup step for this port, but the socket folder stays.
                        If IsCreateShortcut Then
                            SmartDesktopShortcut.CreateShortcut(DirectoryForShortcut, String.Format("{0} {1}", SocketFolderName, iPortNumber), sFolder)
                            lbLog.Items.Add(String.Format("Shortcut successfully added for [{0} {1}].", SocketFolderName, iPortNumber))
                        End If
                    Catch ex As Exception
                        lbLog.Items.Add(String.Format("Unable to create shortcut.. Error: {0} [{1} {2}]", ex.Message, SocketFolderName, iPortNumber))
                        Continue For
                    End Try
                    ' Add to Startup
                    Try
                        ' The startup entry uses the same shortcut helper and the same name,
                        ' placed in the current user's Startup special folder.
                        If IsAddToStartup Then
                            SmartDesktopShortcut.CreateShortcut(Environment.GetFolderPath(Environment.SpecialFolder.Startup), String.Format("{0} {1}", SocketFolderName, iPortNumber), sFolder)
                            lbLog.Items.Add(String.Format("Startup successfully added for [{0} {1}].", SocketFolderName, iPortNumber))
                        End If
                    Catch ex As Exception
                        lbLog.Items.Add(String.Format("Unable to add to startup.. Error: {0} [{1} {2}]", ex.Message, SocketFolderName, iPortNumber))
                        Continue For
                    End Try

                Next
            Finally
                SetSocketInputsEnabled(True)
            End Try
            ' Always shown in green, even when some ports logged failures; the log list holds the
            ' outcome for each port.
            RefreshLabelStatus("Process completed.", True)


        End If
    End Sub

    ''' <summary>
    ''' Toggles the seven input controls and the create button together. Exit and the
    ''' open-startup-folder button are not in the list and stay usable during a run.
    ''' </summary>
    Private Sub SetSocketInputsEnabled(ByVal bEnabled As Boolean)
        For Each control As System.Windows.Forms.Control In New System.Windows.Forms.Control() {btnCreateSocket, txtDataFilePath, txtSocketFolderName, txtPortNumberFrom, txtPortNumberTo, chkIsCreateStartup, chkIsCreateShortcut, txtShortcutFilePath}
            control.Enabled = bEnabled
        Next
    End Sub

    ''' <summary>
    ''' Green for success, red otherwise. DoEvents pumps pending messages so the label, log and
    ''' progress bar repaint during the synchronous loop in DoCreateSocket.
    ''' </summary>
    Private Sub RefreshLabelStatus(ByVal strMessage As String, ByVal bIsSuccess As Boolean)
        lblConnectStatus2.Text = strMessage
        If bIsSuccess Then
            lblConnectStatus2.Appearance.ForeColor = Color.Green
        Else
            lblConnectStatus2.Appearance.ForeColor = Color.Red
        End If
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Changing From copies the same value into To, so a range is entered by setting From first and
    ''' then raising To; typing 8000 into From sets To to 8000, a one-port range.
    ''' </summary>
    Private Sub txtPortNumberFrom_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPortNumberFrom.EditValueChanged
        txtPortNumberTo.EditValue = txtPortNumberFrom.EditValue
    End Sub

    ''' <summary>
    ''' Opens the current user's Startup folder through the shell so startup entries can be checked
    ''' or removed by hand.
    ''' </summary>
    Private Sub DoOpenStartupDirectory()
        System.Diagnostics.Process.Start(Environment.GetFolderPath(Environment.SpecialFolder.Startup))
    End Sub

    Private Sub btnOpenStartupDirectory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenStartupDirectory.Click
        DoOpenStartupDirectory()
    End Sub

End Class
