' This form edits the server's connection settings: a grid of connection definitions and the
' server options for port, session timeout, serial-key binding and SSL. LoadData fills dsMaster's
' two tables from a connections file beside the executable and reads each server option from the
' SmartServerEmbeddedDB singleton into its editor. Saving goes the other way:
' SmartDaConnection.CreateXML writes dsMaster, and each option goes back through the singleton's
' Update methods. AcceptChanges then clears the dataset's change tracking, which the closing
' handler checks to decide whether to offer a save.
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Views.Grid
Public Class svr20010SetupConnection
    Private Sub LoadData()
        ' The file path is the executable's folder plus the assembly name plus a fixed extension,
        ' so a folder of C:\Tools and an assembly named Server give C:\Tools\Server.daConnections.
        Dim curDbConnection As SmartDaConnection = New SmartDaConnection(String.Format("{0}\{1}{2}",
                                                                                               My.Application.Info.DirectoryPath,
                                                                                               My.Application.Info.AssemblyName, ".daConnections"))
        ' Both tables are emptied first so that a reload through Undo replaces the grid contents
        ' instead of adding to them.
        dsMaster.Tables("ConnectionMaster").Rows.Clear()
        dsMaster.Tables("ConnectionDetail").Rows.Clear()
        ' ImportRow copies each row's values and row state into the target table, matching columns
        ' by name.
        For Each row As DataRow In curDbConnection.DtMaster.Rows
            dsMaster.Tables("ConnectionMaster").ImportRow(row)
        Next
        For Each row As DataRow In curDbConnection.DtConnection.Rows
            dsMaster.Tables("ConnectionDetail").ImportRow(row)
        Next
        txtPort.Text = SmartServerEmbeddedDB.Instance().ServerPort()
        txtSessionTimeoutSeconds.EditValue = SmartServerEmbeddedDB.Instance().SessionTimeoutSeconds
        'binding serial key to boolean check
        If SmartServerEmbeddedDB.Instance().IsBindSerialKey Then
            chkIsBindToSerialKey.CheckState = CheckState.Checked
        Else
            chkIsBindToSerialKey.CheckState = CheckState.Unchecked
        End If
        txtBindSerialKey.Text = SmartServerEmbeddedDB.Instance().BindSerialKey
        'Load ssl connection configuration
        '-ssl enable
        If SmartServerEmbeddedDB.Instance().IsEnableSSLConnection Then
            chkIsEnableSSLConnection.CheckState = CheckState.Checked
        Else
            chkIsEnableSSLConnection.CheckState = CheckState.Unchecked
        End If
        '-ssl certificate
        txtSSLCertificateFileName.Text = SmartServerEmbeddedDB.Instance.SSLCertificateFileName
        txtSSLCertificatePassword.Text = SmartServerEmbeddedDB.Instance.SSLCertificatePassword
    End Sub
    Private Sub svr20010SetupConnection_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LoadData()
        ' This grid cell button is wired here in code rather than with Handles, and Load runs
        ' once, so the handler is attached only once.
        AddHandler btnConnString.ButtonClick, AddressOf OnRepositoryItemButtonEdit_ButtonClick
    End Sub

    ''' <summary>
    ''' Undo rereads the file and the singleton, dropping any unsaved grid and editor edits.
    ''' </summary>
    Private Sub btnUndoSettings_Click(sender As Object, e As EventArgs) Handles btnUndoSettings.Click
        LoadData()
    End Sub

    Private Sub OnRepositoryItemButtonEdit_ButtonClick(ByVal sender As Object, ByVal e As ButtonPressedEventArgs)
        ' The same focused view and row are used for reading and writing, so the built string goes
        ' back into the row whose button was pressed.
        Dim view As GridView = grdMaster.FocusedView
        Dim connStr As String = view.GetFocusedRowCellValue("ConnectionString").ToString
        Using frm As SmartROConnectionDialog = New SmartROConnectionDialog(connStr)
            If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' Only an OK result writes back. On cancel the connection string stays as it was,
                ' and Using disposes the dialog either way.
                view.SetFocusedRowCellValue("ConnectionString", frm.buildConnectionString)
            End If
        End Using
    End Sub

    Private Sub gvMaster_InitNewRow(sender As Object, e As InitNewRowEventArgs) Handles gvMaster.InitNewRow
        Dim view As GridView = grdMaster.FocusedView
        ' The Default flag is stored as the string "False", not as a Boolean.
        view.SetFocusedRowCellValue("Default", "False")
        view.SetFocusedRowCellValue("ConnectionType", "MSSQL")
        view.SetFocusedRowCellValue("Description", "New Connection")
    End Sub


    Private Sub btnSaveSetting_Click(sender As Object, e As EventArgs) Handles btnSaveSetting.Click
        If (MessageBox.Show("Are you sure you want to save the settings?",
                            "Save Settigns", MessageBoxButtons.YesNo,
                            MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes) Then
            ' Writes run in order: the connections file, then each server option. If one throws,
            ' the earlier writes stay done and AcceptChanges is skipped, so dsMaster still reports
            ' changes.
            Try
                SmartDaConnection.CreateXML(dsMaster)
                SmartServerEmbeddedDB.Instance.UpdatePort(txtPort.Text)
                SmartServerEmbeddedDB.Instance.UpdateSessionTimeoutSeconds(CInt(txtSessionTimeoutSeconds.EditValue))
                SmartServerEmbeddedDB.Instance.UpdateBindSerialKey(chkIsBindToSerialKey.Checked, txtBindSerialKey.Text)
                SmartServerEmbeddedDB.Instance.UpdateSSLConnectionConfiguration(chkIsEnableSSLConnection.Checked, txtSSLCertificateFileName.Text, txtSSLCertificatePassword.Text)
                ' AcceptChanges is reached only after every write succeeds, which makes HasChanges
                ' false until the next edit.
                dsMaster.AcceptChanges()
                MessageBox.Show("Setting successfully saved. You need to restart application in order to refresh the connection.",
                                "Reminder", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Save Connection Settings", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub

    Private Sub svr20010SetupConnection_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Validate pushes a pending cell edit into dsMaster before HasChanges is checked. Only
        ' dataset changes trigger the prompt. Edits to the port, timeout, serial or SSL editors
        ' alone do not.
        Me.Validate()
        If (dsMaster.HasChanges() _
            AndAlso MessageBox.Show("Do you want to save your setting before close this form?",
                                    "Save Change", MessageBoxButtons.YesNo,
                                    MessageBoxIcon.Question) = DialogResult.Yes) Then

            ' This block repeats btnSaveSetting_Click and must be kept in step with it. If saving
            ' fails on a close the user started, e.Cancel keeps the form open with the edits.
            Try
                SmartDaConnection.CreateXML(dsMaster)
                SmartServerEmbeddedDB.Instance.UpdatePort(txtPort.Text)
                SmartServerEmbeddedDB.Instance.UpdateSessionTimeoutSeconds(CInt(txtSessionTimeoutSeconds.EditValue))
                SmartServerEmbeddedDB.Instance.UpdateBindSerialKey(chkIsBindToSerialKey.Checked, txtBindSerialKey.Text)
                SmartServerEmbeddedDB.Instance.UpdateSSLConnectionConfiguration(chkIsEnableSSLConnection.Checked, txtSSLCertificateFileName.Text, txtSSLCertificatePassword.Text)
                dsMaster.AcceptChanges()
                MessageBox.Show("Setting successfully saved. You need to restart application in order to refresh the connection.",
                                "Reminder", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Save Connection Settings", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' The close is stopped only when the user started it. Other close reasons go ahead
                ' even though the save failed.
                If e.CloseReason = CloseReason.UserClosing Then e.Cancel = True
            End Try
        End If
    End Sub

    Private Sub svr20010SetupConnection_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Shown fires after the form is on screen, so the focus request reaches a visible control.
        txtPort.Focus()
    End Sub

    Private Sub svr20010SetupConnection_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.Shift AndAlso e.KeyCode = Keys.F1 Then
            ' Shift+F1 reveals the serial-key group. Nothing in this form hides it again.
            lcgSerial.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        End If
    End Sub

    Private Sub txtSSLCertificateFileName_ButtonClick(sender As Object, e As ButtonPressedEventArgs) Handles txtSSLCertificateFileName.ButtonClick
        With openFDlg
            ' A chosen file replaces the certificate path. Cancelling the dialog leaves the
            ' current path unchanged.
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                txtSSLCertificateFileName.Text = .FileName
            End If
        End With
    End Sub
End Class
