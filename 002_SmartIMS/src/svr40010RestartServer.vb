''' <summary>
''' Receives click events from btnRestart through a handler bound with the Handles clause.
''' </summary>
Public Class svr40010RestartServer

    Private Sub btnRestart_Click(sender As Object, e As EventArgs) Handles btnRestart.Click

    End Sub
End Class
