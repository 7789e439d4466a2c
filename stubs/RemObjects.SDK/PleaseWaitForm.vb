' Stand-in for RemObjects SDK for .NET: RemObjects.SDK.Forms.PleaseWaitForm, a small window that
' says what is being waited for while a piece of work runs on another thread.
Namespace Forms
  Public Class PleaseWaitForm
    Inherits Form

    Private ReadOnly FLabel As Label
    Private FDone As Boolean

    Public Sub New()
      Text = "Please wait"
      FormBorderStyle = FormBorderStyle.FixedDialog
      ControlBox = False
      ShowInTaskbar = False
      StartPosition = FormStartPosition.CenterScreen
      ClientSize = New Size(360, 80)
      TopMost = True
      FLabel = New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter}
      Controls.Add(FLabel)
    End Sub

    ''' <summary>Shows the message, runs the work on a worker thread and closes when it ends; its error is thrown here.</summary>
    Public Sub Execute(work As Action, message As String)
      FLabel.Text = message
      FDone = False
      Dim failure As Exception = Nothing
      Dim handler As EventHandler =
        Sub(sender, e)
          Dim worker As New Threading.Thread(
            Sub()
              Try
                work()
              Catch ex As Exception
                failure = ex
              Finally
                FDone = True
                Try
                  BeginInvoke(New MethodInvoker(AddressOf Close))
                Catch
                End Try
              End Try
            End Sub) With {.IsBackground = True}
          worker.Start()
        End Sub
      AddHandler Shown, handler
      Try
        ShowDialog()
      Finally
        RemoveHandler Shown, handler
      End Try
      If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    Protected Overrides Sub OnFormClosing(e As FormClosingEventArgs)
      If Not FDone Then e.Cancel = True
      MyBase.OnFormClosing(e)
    End Sub
  End Class
End Namespace
