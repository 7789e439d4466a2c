' Clones the running application's own install folder into one new folder per port in a chosen
' range, rewrites the server port in each copy's settings file, and can place a shortcut for each
' copy in a chosen folder and in the user's Startup folder. The read-only properties read the
' form's editors on every access, so each use sees the editors' current values. Click handlers
' send folder picking to two helper methods and creation to DoCreateSocket. DoCreateSocket checks
' the range, prepares the base folders, asks for confirmation, then handles the ports in ascending
' order. It logs each port's outcome to the list box and reports progress through
' RefreshLabelStatus.
Imports System.ComponentModel
Imports DevExpress.XtraEditors.Controls

Public Class svr50060SocketNew
#Region "Public Property"

    Public ReadOnly Property DirectoryForNewSocket() As String
        Get
            Return txtDataFilePath.Text
        End Get
    End Property
    Public ReadOnly Property PortNumberFrom() As Integer
        Get
            ' Convert.ToInt32 turns a null EditValue into 0 and throws on text that is not a
            ' number.
            Return Convert.ToInt32(txtPortNumberFrom.EditValue)
        End Get
    End Property
    Public ReadOnly Property PortNumberTo() As Integer
        Get
            Return Convert.ToInt32(txtPortNumberTo.EditValue)
        End Get
    End Property
    Public ReadOnly Property SocketFolderName() As String
        Get
            ' Trimmed because this name becomes part of every folder and shortcut name.
            Return txtSocketFolderName.Text.Trim()
        End Get
    End Property
    Public ReadOnly Property IsAddToStartup() As Boolean
        Get
            Return chkIsCreateStartup.Checked
        End Get
    End Property
    Public ReadOnly Property IsCreateShortcut() As Boolean
        Get
            Return chkIsCreateShortcut.Checked
        End Get
    End Property
    Public ReadOnly Property DirectoryForShortcut() As String
        Get
            Return txtShortcutFilePath.Text
        End Get
    End Property

#End Region

#Region "Even handler"

    ''' <summary>
    ''' Both the editor's button and a plain click on the editor open the same folder picker.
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

    Private Sub btnCreateSocket_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCreateSocket.Click
        DoCreateSocket()
    End Sub


#End Region

#Region "Private Method"
    Private Sub DoSelectSocketFilePath()
        ' A cancelled dialog leaves the current path unchanged.
        If fbDlg.ShowDialog() = DialogResult.OK Then
            txtDataFilePath.EditValue = fbDlg.SelectedPath
        End If
    End Sub
    Private Sub DoSelectShortcutFilePath()
        If fbDlg.ShowDialog() = DialogResult.OK Then
            txtShortcutFilePath.EditValue = fbDlg.SelectedPath
        End If
    End Sub
    Private Sub DoCreateSocket()
        ' Equal values are allowed and produce exactly one port.
        If PortNumberFrom > PortNumberTo Then
            txtPortNumberFrom.Focus()
            MessageBox.Show("Port Number From cannot greater than Port Number To.", "Create DynaMod Server Socket", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If


        ' The base folders are created before the confirmation prompt, so they stay even if the
        ' user answers No. A failure here stops the whole operation before any port is handled.
        Try
            If Not IO.Directory.Exists(DirectoryForNewSocket) Then
                IO.Directory.CreateDirectory(DirectoryForNewSocket)
            End If
            If IsCreateShortcut Then
                If Not IO.Directory.Exists(DirectoryForShortcut) Then
                    IO.Directory.CreateDirectory(DirectoryForShortcut)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("Unable to create directory. Error: {0}", ex.Message), "Create DynaMod Server Socket", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End Try

        If MessageBox.Show(String.Format("Are you sure you want to create DynaMod server socket for port number from {0} to {1}?", PortNumberFrom, PortNumberTo), "Create DynaMod Server Socket", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            lbLog.Items.Clear()
            ' Maximum is the inclusive count of ports; for example, 8000 to 8002 gives 3. Because
            ' Position is raised at the top of each pass, it reaches 3 on the last port even when
            ' that port is skipped.
            pbarRestore.Properties.Maximum = PortNumberTo - PortNumberFrom + 1
            pbarRestore.Position = 0
            ' Each port gets its own folder "<directory>\<name> <port>", for example
            ' "C:\EldeNix\DynaMod Server Socket 8000" for port 8000.
            For i As Integer = PortNumberFrom To PortNumberTo
                pbarRestore.Position += 1
                RefreshLabelStatus(String.Format("Please wait while creating socket [{0} {1}]...", SocketFolderName, i), True)
                Dim tmpTargetDirectory As String = String.Format("{0}\{1} {2}", DirectoryForNewSocket, SocketFolderName, i)

                ' An existing folder is never overwritten; that port is logged and skipped.
                If IO.Directory.Exists(tmpTargetDirectory) Then
                    lbLog.Items.Add(String.Format("Process failed. Socket directory already exists. [{0} {1}]", SocketFolderName, i))
                    Continue For
                Else
                    Try
                        IO.Directory.CreateDirectory(tmpTargetDirectory)
                    Catch ex As Exception
                        lbLog.Items.Add(String.Format("Process failed due to unable create socket directory. Error: {0} [{1} {2}]", ex.Message, SocketFolderName, i))
                        Continue For
                    End Try
                End If

                Try
                    ' The entire folder of the running executable is copied, including its own
                    ' settings file, which is then edited in the copy only.
                    My.Computer.FileSystem.CopyDirectory(Application.StartupPath, tmpTargetDirectory)

                    ' The copy's SmartIMSServer.dat file is read and written as a DataSet in XML
                    ' form.
                    Dim settingFilePath As String = String.Format("{0}\{1}{2}", tmpTargetDirectory, "SmartIMSServer", ".dat")
                    Dim tmpDSSetting As New DataSet()
                    tmpDSSetting.ReadXml(settingFilePath)

                    ' Every row of the AcServerApplication table gets this port. If that table is
                    ' absent, this line throws, and the handler below treats it as a failed copy.
                    For Each r As DataRow In tmpDSSetting.Tables("AcServerApplication").Rows
                        r("ServerPort") = i.ToString
                    Next

                    tmpDSSetting.Tables("AcServerApplication").AcceptChanges()
                    tmpDSSetting.WriteXml(settingFilePath)

                    lbLog.Items.Add(String.Format("Socket successfully created for [{0} {1}].", SocketFolderName, i))

                Catch ex As Exception
                    ' Any failure while copying or updating the settings deletes the partly built
                    ' folder. Errors from the delete are ignored so the loop can go on to the next
                    ' port.
                    lbLog.Items.Add(String.Format("Process failed due to unable copy files to socket directory. Error: {0} [{1} {2}]", ex.Message, SocketFolderName, i))
                    Try
                        IO.Directory.Delete(tmpTargetDirectory, True)
                    Catch
                    End Try
                    Continue For
                End Try

                Try
                    If IsCreateShortcut Then
                        ' If the shortcut fails, the startup step is skipped for this port, but
                        ' the socket folder that was created is kept.
                        SmartDesktopShortcut.CreateShortcut(DirectoryForShortcut, String.Format("{0} {1}", SocketFolderName, i), tmpTargetDirectory)
                        lbLog.Items.Add(String.Format("Shortcut successfully added for [{0} {1}].", SocketFolderName, i))
                    End If
                Catch ex As Exception
                    lbLog.Items.Add(String.Format("Unable to create shortcut.. Error: {0} [{1} {2}]", ex.Message, SocketFolderName, i))
                    Continue For
                End Try

                Try
                    If IsAddToStartup Then
                        ' Uses the same shortcut helper, with the current user's Startup folder as
                        ' the destination.
                        SmartDesktopShortcut.CreateShortcut(System.Environment.GetFolderPath(System.Environment.SpecialFolder.Startup), String.Format("{0} {1}", SocketFolderName, i), tmpTargetDirectory)
                        lbLog.Items.Add(String.Format("Startup successfully added for [{0} {1}].", SocketFolderName, i))
                    End If
                Catch ex As Exception
                    lbLog.Items.Add(String.Format("Unable to add to startup.. Error: {0} [{1} {2}]", ex.Message, SocketFolderName, i))
                End Try
            Next
            ' Shown in green even when some ports failed; the list box holds each port's result.
            RefreshLabelStatus("Process completed.", True)
        End If
    End Sub
    Private Sub RefreshLabelStatus(ByVal strMessage As String, ByVal bIsSuccess As Boolean)
        lblConnectStatus2.Text = strMessage
        If bIsSuccess Then
            lblConnectStatus2.Appearance.ForeColor = Color.Green
        Else
            lblConnectStatus2.Appearance.ForeColor = Color.Red
        End If
        ' DoEvents lets the label and the progress bar repaint while the loop runs on the UI
        ' thread.
        Application.DoEvents()
    End Sub
#End Region


    Private Sub txtPortNumberFrom_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPortNumberFrom.EditValueChanged
        ' Entering a From value copies it into To, so a single port is the default and To must be
        ' set after From.
        txtPortNumberTo.EditValue = txtPortNumberFrom.EditValue
    End Sub

    Private Sub DoOpenStartupDirectory()
        ' Opens the Startup folder in the shell so the user can check or remove the shortcuts that
        ' were added.
        Diagnostics.Process.Start(System.Environment.GetFolderPath(System.Environment.SpecialFolder.Startup))
    End Sub

    Private Sub btnOpenStartupDirectory_Click(sender As Object, e As EventArgs) Handles btnOpenStartupDirectory.Click
        DoOpenStartupDirectory()
    End Sub

End Class
