' Windows Forms under Mono shares one display connection: the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Answers the modal windows that a test's own call opens: each step waits for an open form that
''' fits, acts on it, and the next step waits for the next form.
''' </summary>
Friend Class Dialogs
  Implements IDisposable

  Private ReadOnly FSteps As New Queue(Of KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form)))
  Private WithEvents FTimer As New Timer With {.Interval = 100}

  Public Function Answer(ByVal fits As Func(Of Form, Boolean), ByVal act As Action(Of Form)) As Dialogs
    FSteps.Enqueue(New KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form))(fits, act))
    FTimer.Start()
    Return Me
  End Function

  ''' <summary>Closes a message box whose caption is given.</summary>
  Public Function CloseMessage(ByVal caption As String) As Dialogs
    Return Answer(Function(f) f.Text = caption AndAlso f.Visible, Sub(f) f.Close())
  End Function

  Public Shared Sub Click(ByVal form As Form, ByVal name As String)
    CType(form.Controls.Find(name, True)(0), Button).PerformClick()
  End Sub

  Private Sub FTimer_Tick(sender As Object, e As EventArgs) Handles FTimer.Tick
    If FSteps.Count = 0 Then FTimer.Stop() : Return
    Dim objStep = FSteps.Peek()
    For Each objForm As Form In Application.OpenForms.Cast(Of Form).ToArray()
      If objStep.Key(objForm) Then
        FSteps.Dequeue()
        objForm.BeginInvoke(objStep.Value, objForm)
        Return
      End If
    Next
  End Sub

  Public ReadOnly Property Pending As Integer
    Get
      Return FSteps.Count
    End Get
  End Property

  Public Sub Dispose() Implements IDisposable.Dispose
    FTimer.Dispose()
  End Sub
End Class
