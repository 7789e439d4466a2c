' Restore screen that loads saved connection entries from a ".daConnections" file, lets the user
' pick a .bak file, and restores it over the database of the selected connection using SQL Server
' SMO. On load, master and detail rows are copied into the form's dataset, and bsDetail's current
' row then chooses the target. Both the file picker and the restore step refuse to run while the
' detail table is empty. Restore progress events drive pbarProgress until SqlRestore returns.
Imports DevExpress.XtraEditors.Controls
Imports Microsoft.SqlServer.Management.Common
Imports Microsoft.SqlServer.Management.Smo

Public Class svr50040DatabaseRestore

    Public Sub New()
        InitializeComponent()
        ' Runs after InitializeComponent because the styling needs the designer-created controls
        ' to exist.
        DatabaseTransferStyle.Build(Me, True, LabelControl3, grdMaster, LabelControl1, lblName, LabelControl2, txtRestoreFrom, lblProgress, pbarProgress, btnBackup, btnClose)
    End Sub

    Private Sub svr50040DatabaseRestore_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        DoLoadData()
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub txtRestoreFrom_ButtonClick(sender As Object, e As ButtonPressedEventArgs) Handles txtRestoreFrom.ButtonClick
        DoPopupRestoreFrom()
    End Sub

    Private Sub btnBackup_Click(sender As Object, e As EventArgs) Handles btnBackup.Click
        DoBackup()
    End Sub

#Region "Procedures"

    Private Sub DoBackup()
        ' With no detail rows, bsDetail.Current has no row, so reading the selected row below
        ' could not work.
        If dsMaster.Tables("ConnectionDetail").Rows.Count = 0 Then
            MessageBox.Show("There is no database for restore.", "Restore Database", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If

        If txtRestoreFrom.Text = String.Empty Then
            txtRestoreFrom.Focus()
            MessageBox.Show("Please specify 'Restore from' in order to continue restore database process.", "Restore Database", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        ' The target is whichever detail row the binding source is positioned on, and its
        ' ConnectionString supplies the instance, the credentials and the database name.
        Dim drvSelected As DataRowView = bsDetail.Current
        Dim drSelected As DataRow = drvSelected.Row
        If MessageBox.Show(String.Format("Are you sure you want to restore now? Target Restore Database: {0}", drSelected("Name").ToString), "Restore Database", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            Dim _Restoredb As Microsoft.SqlServer.Management.Smo.Restore = New Microsoft.SqlServer.Management.Smo.Restore()

            Try
                lblProgress.Text = "Please wait while restore in progress..."
                Dim smartDB As SmartDBInfo = New SmartDBInfo(drSelected("ConnectionString").ToString)
                Dim svrConnection As ServerConnection
                ' Integrated security connects with the Windows login and only the instance name.
                ' Otherwise the user name and password parsed from the connection string are used.
                If smartDB.IsIntegratedSecurity Then
                    svrConnection = New ServerConnection(smartDB.InstanceName)
                Else
                    svrConnection = New ServerConnection(smartDB.InstanceName, smartDB.UserName, smartDB.Password)
                End If

                Dim svrServer As Microsoft.SqlServer.Management.Smo.Server = New Microsoft.SqlServer.Management.Smo.Server(svrConnection)
                _Restoredb.Database = smartDB.DatabaseName
                _Restoredb.Action = Microsoft.SqlServer.Management.Smo.RestoreActionType.Database

                With _Restoredb
                    .Devices.AddDevice(txtRestoreFrom.Text, DeviceType.File)
                    ' Restores over an existing database of that name rather than failing because
                    ' it already exists.
                    .ReplaceDatabase = True
                    ' Raises PercentComplete at every 1 percent step, so with Maximum 100 an event
                    ' carrying Percent 37 sets the bar to 37.
                    .PercentCompleteNotification = 1
                    pbarProgress.Position = 0
                    pbarProgress.Properties.Maximum = 100

                    ' Each restore creates a new Restore object, so a handler is attached to a
                    ' fresh object every time and never stacks up.
                    AddHandler .PercentComplete, AddressOf ProgressEventHandler
                    ' Blocks the UI thread until the restore finishes. Only the DoEvents call in
                    ' ProgressEventHandler lets the form repaint meanwhile.
                    .SqlRestore(svrServer)
                End With
                lblProgress.Text = "Database was restored successfully."
                MessageBox.Show("Database was restored successfully.", "Restore Database", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Catch ex As Exception
                lblProgress.Text = String.Empty
                ' Other sessions using the database make the restore fail, so the message asks for
                ' no logged-in users and appends the SMO error text.
                MessageBox.Show(String.Format("Error when restore database. Please note that no user login to this database while perform restore process.{0}{0}{1}", vbCrLf, ex.Message), "Restore Database", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                ' Clears the bar after both success and failure.
                pbarProgress.Position = 0
            End Try
        End If
    End Sub

    Private Sub DoLoadData()
        ' Builds the path as the application folder, a backslash, the assembly name and
        ' ".daConnections".
        Dim smartConn As SmartDaConnection = New SmartDaConnection(String.Format("{0}\{1}{2}", My.Application.Info.DirectoryPath, My.Application.Info.AssemblyName, ".daConnections"))

        ' Clearing first means that a second load replaces the rows instead of adding duplicates.
        dsMaster.Tables("ConnectionMaster").Rows.Clear()
        dsMaster.Tables("ConnectionDetail").Rows.Clear()

        For Each dr As DataRow In smartConn.DtMaster.Rows
            dsMaster.Tables("ConnectionMaster").ImportRow(dr)
        Next

        For Each dr As DataRow In smartConn.DtConnection.Rows
            dsMaster.Tables("ConnectionDetail").ImportRow(dr)
        Next

    End Sub

    Private Sub DoPopupRestoreFrom()
        ' Uses the same empty-detail guard as DoBackup, though its message text refers to backup.
        If dsMaster.Tables("ConnectionDetail").Rows.Count = 0 Then
            MessageBox.Show("There is no database for backup.", "Backup Database", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If
        Using dlgOpen As OpenFileDialog = New OpenFileDialog
            Dim drvSelected As DataRowView = bsDetail.Current
            Dim drSelected As DataRow = drvSelected.Row

            With dlgOpen
                .Title = "Restore from..."
                .DefaultExt = "bak"
                .Filter = "Database Backup File (*.bak)|*.bak"
                ' Cancelling the dialog leaves any previously chosen path in place.
                If .ShowDialog = DialogResult.OK Then
                    txtRestoreFrom.Text = .FileName
                End If
            End With
        End Using
    End Sub

    Public Sub ProgressEventHandler(sender As Object, e As PercentCompleteEventArgs)
        ' Pumps pending window messages so that the label and bar repaint while SqlRestore is
        ' still running.
        Application.DoEvents()
        pbarProgress.Position = e.Percent
    End Sub
#End Region

    ''' <summary>
    ''' Clicking the text itself opens the same picker as the edit button.
    ''' </summary>
    Private Sub txtRestoreFrom_Click(sender As Object, e As EventArgs) Handles txtRestoreFrom.Click
        DoPopupRestoreFrom()
    End Sub
End Class
