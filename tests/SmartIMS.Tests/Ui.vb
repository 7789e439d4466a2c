Imports System.Runtime.ExceptionServices
Imports System.Threading

''' <summary>
''' Runs test bodies on one Windows Forms thread with a running message loop, as the program has:
''' the forms, their timers and the modal windows of every test live on that thread.
''' </summary>
Friend NotInheritable Class Ui
  Private Shared ReadOnly FInvoker As Control = Start()

  Private Shared Function Start() As Control
    Dim objReady As New ManualResetEvent(False)
    Dim objInvoker As Control = Nothing
    Dim objThread As New Thread(Sub()
                                  Try
                                    objInvoker = New Control()
                                    objInvoker.CreateControl()
                                    ' The pointer rests in the screen's corner, away from the windows the tests open.
                                    Cursor.Position = Point.Empty
                                  Finally
                                    objReady.Set()
                                  End Try
                                  Application.Run()
                                End Sub) With {.IsBackground = True}
    objThread.SetApartmentState(ApartmentState.STA)
    objThread.Start()
    objReady.WaitOne()
    Return objInvoker
  End Function

  Public Shared Sub Run(ByVal body As Action)
    Dim objError As Exception = Nothing
    FInvoker.Invoke(New MethodInvoker(Sub()
                                        Try
                                          body()
                                        Catch ex As Exception
                                          objError = ex
                                        End Try
                                      End Sub))
    If objError IsNot Nothing Then ExceptionDispatchInfo.Capture(objError).Throw()
  End Sub
End Class
