''' <summary>
''' On load, fills the form's dataset with connection master and detail rows read from a settings
''' file beside the executable, then shows the embedded server's port, session timeout, serial-key
''' binding and SSL settings.
''' </summary>
Public Class svr50010CurrentConnectionStatus

    Private Sub LoadData()
        Dim daConnection As New SmartDaConnection(String.Format("{0}\{1}{2}", My.Application.Info.DirectoryPath, My.Application.Info.AssemblyName, ".daConnections"))
        ' Both tables are emptied first so that running LoadData again replaces the rows instead
        ' of adding duplicates.
        Me.dsMaster.Tables("ConnectionMaster").Rows.Clear()
        Me.dsMaster.Tables("ConnectionDetail").Rows.Clear()
        For Each dr As DataRow In daConnection.DtMaster.Rows
            Me.dsMaster.Tables("ConnectionMaster").ImportRow(dr)
        Next
        For Each dr As DataRow In daConnection.DtConnection.Rows
            Me.dsMaster.Tables("ConnectionDetail").ImportRow(dr)
        Next

        Me.txtPort.Text = SmartServerEmbeddedDB.Instance.ServerPort()
        Me.txtSessionTimeoutSeconds.EditValue = SmartServerEmbeddedDB.Instance.SessionTimeoutSeconds()

        ' The serial group is only ever made visible here; when binding is off it keeps its
        ' designer visibility.
        If SmartServerEmbeddedDB.Instance.IsBindSerialKey Then
            Me.lcgSerial.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
            Me.chkIsBindToSerialKey.CheckState = CheckState.Checked
        Else
            Me.chkIsBindToSerialKey.CheckState = CheckState.Unchecked
        End If
        Me.txtBindSerialKey.Text = SmartServerEmbeddedDB.Instance.BindSerialKey

        If SmartServerEmbeddedDB.Instance.IsEnableSSLConnection Then
            Me.chkIsEnableSSLConnection.CheckState = CheckState.Checked
        Else
            Me.chkIsEnableSSLConnection.CheckState = CheckState.Unchecked
        End If
    End Sub
    Private Sub svr50010CurrentConnectionStatus_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LoadData()
    End Sub
End Class
