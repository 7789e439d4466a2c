' Lets the user pick a stored database connection and write a full SQL Server backup of it to a
' .bak file through SMO. On load, connection master and detail rows are read from a
' ".daConnections" file beside the executable and copied into the form's dataset. The binding
' source's current detail row then decides which database is backed up. Clicking the path box or
' its button opens a save dialog that fills in the path. The backup button runs the backup and
' feeds progress to the progress bar through the PercentComplete event.
Imports Microsoft.SqlServer.Management.Common
Imports Microsoft.SqlServer.Management.Smo
Imports DevExpress.XtraEditors

Public Class svr50030DatabaseBackup
    Inherits smartScreenBase

    Public Sub New()
        InitializeComponent()
        DatabaseTransferStyle.Build(Me, False, LabelControl3, grdMaster, LabelControl1, lblName, LabelControl2, txtBackupDirectory, lblProgress, pbarProgress, btnBackup, btnClose)
    End Sub

#Region "User Implementation Private Methods"

    Private Sub DoBackup()
        ' With no detail rows, bsDetail.Current is Nothing and the cast and .Row below would
        ' throw, so this guard must run first.
        If Me.dsMaster.Tables("ConnectionDetail").Rows.Count = 0 Then
            MessageBox.Show("There is no database for backup.", "Backup Database", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        ElseIf Me.txtBackupDirectory.Text = String.Empty Then
            Me.txtBackupDirectory.Focus()
            MessageBox.Show("Please specify 'Backup to' in order to continue backup database process.", "Backup Database", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        ElseIf MessageBox.Show("Are you sure you want to backup now?", "Backup Database", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            Dim VarBackup As New Backup

            Try
                Me.lblProgress.Text = "Please wait while backup in progress..."
                Dim rowCurrent As DataRow = CType(Me.bsDetail.Current, DataRowView).Row
                Dim dbInfo As New SmartDBInfo(rowCurrent.Item("ConnectionString").ToString)
                Dim sourceConnection As ServerConnection

                ' Integrated security connects as the Windows identity of the running process;
                ' otherwise the login and password parsed from the stored connection string are
                ' used.
                If dbInfo.IsIntegratedSecurity Then
                    sourceConnection = New ServerConnection(dbInfo.InstanceName)
                Else
                    sourceConnection = New ServerConnection(dbInfo.InstanceName, dbInfo.UserName, dbInfo.Password)
                End If
                ' The timeout is in seconds, so 36000 allows ten hours before a long backup
                ' statement is cancelled.
                sourceConnection.StatementTimeout = 36000
                Dim VarSourceServer As New Server(sourceConnection)

                VarBackup.Action = BackupActionType.Database
                VarBackup.BackupSetName = String.Format("{0} Backup", dbInfo.DatabaseName)
                VarBackup.BackupSetDescription = String.Format("Full backup of {0}", dbInfo.DatabaseName)
                VarBackup.Database = dbInfo.DatabaseName

                With VarBackup
                    .Devices.AddDevice(Me.txtBackupDirectory.Text, DeviceType.File)
                    .Incremental = False
                    .LogTruncation = BackupTruncateLogType.Truncate
                    ' A notification every 1 percent, with the bar's maximum at 100, lets
                    ' e.Percent map straight onto the bar: 37 percent gives position 37.
                    .PercentCompleteNotification = 1

                    Me.pbarProgress.Position = 0
                    Me.pbarProgress.Properties.Maximum = 100

                    ' A new Backup object is created on each run, so this handler is attached once
                    ' per backup and never stacks.
                    AddHandler VarBackup.PercentComplete, AddressOf ProgressEventHandler

                    ' Yes deletes the old file so a fresh media set is written; No keeps it, and
                    ' SQL Server appends the new backup set to the existing file.
                    If IO.File.Exists(Me.txtBackupDirectory.Text) AndAlso MessageBox.Show("Backup file already exists. Would you like to overwrite it? Press [Yes] to overwrite, [No] to append.", "Backup Database", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        IO.File.Delete(Me.txtBackupDirectory.Text)
                    End If
                    ' SqlBackup blocks the UI thread until the backup ends; the form repaints only
                    ' through DoEvents in ProgressEventHandler.
                    .SqlBackup(VarSourceServer)
                    Me.lblProgress.Text = "Database was backup successfully."
                    MessageBox.Show(String.Format("Database was backup successfully and file saved to:{0}{0}{1}", vbCrLf, Me.txtBackupDirectory.Text), "Backup Database", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End With
            Catch varError As Exception
                Me.lblProgress.Text = String.Empty
                MessageBox.Show(String.Format("Error when backup database. Please note that some directory may not have access right to save the backup file.{0}{0}{1}", vbCrLf, varError.Message), "Backup Database", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                ' The bar is reset on both success and failure, so it shows zero again once the
                ' result message is closed.
                pbarProgress.Position = 0
            End Try
        End If
    End Sub

    Private Sub DoLoadData()
        ' The file path is the executable's folder, a backslash, the assembly name and the
        ' extension, for example C:\App\SmartIMS.daConnections.
        Dim VarDaResource As New SmartDaConnection(String.Format("{0}\{1}{2}", My.Application.Info.DirectoryPath, My.Application.Info.AssemblyName, ".daConnections"))

        ' Both tables are cleared before importing, so loading again replaces the rows instead of
        ' duplicating them.
        Me.dsMaster.Tables("ConnectionMaster").Rows.Clear()
        Me.dsMaster.Tables("ConnectionDetail").Rows.Clear()

        For Each VarRow As DataRow In VarDaResource.DtMaster.Rows
            Me.dsMaster.Tables("ConnectionMaster").ImportRow(VarRow)
        Next VarRow

        For Each VarRow As DataRow In VarDaResource.DtConnection.Rows
            Me.dsMaster.Tables("ConnectionDetail").ImportRow(VarRow)
        Next VarRow
    End Sub

    Private Sub DoPopupSaveAs()
        If Me.dsMaster.Tables("ConnectionDetail").Rows.Count = 0 Then
            MessageBox.Show("There is no database for backup.", "Backup Database", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If

        Using savFileDialog As New SaveFileDialog
            Dim rowCurrent As DataRow = CType(Me.bsDetail.Current, DataRowView).Row

            savFileDialog.Title = "Save as..."
            savFileDialog.DefaultExt = "bak"
            savFileDialog.Filter = "Database Backup File (*.bak)|*.bak"
            ' The connection's Name is offered as the file name, and DefaultExt adds .bak if the
            ' user types a name without an extension.
            savFileDialog.FileName = rowCurrent.Item("Name").ToString

            ' Cancelling the dialog leaves any path already in the box unchanged.
            If savFileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                Me.txtBackupDirectory.Text = savFileDialog.FileName
            End If
        End Using
    End Sub

    Sub ProgressEventHandler(ByVal sender As Object, ByVal e As PercentCompleteEventArgs)
        ' DoEvents pumps pending window messages so the label and bar repaint while the
        ' synchronous backup holds the UI thread.
        Application.DoEvents()
        pbarProgress.Position = e.Percent
    End Sub

#End Region

#Region "Form Event Handler"
    

    Private Sub svr50030DatabaseBackup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        DoLoadData()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub txtBackupDirectory_ButtonClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles txtBackupDirectory.ButtonClick
        DoPopupSaveAs()
    End Sub

    Private Sub btnBackup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBackup.Click
        DoBackup()
    End Sub

    Private Sub txtBackupDirectory_Click(ByVal sender As Object, ByVal e As EventArgs) Handles txtBackupDirectory.Click
        DoPopupSaveAs()
    End Sub
#End Region
End Class
