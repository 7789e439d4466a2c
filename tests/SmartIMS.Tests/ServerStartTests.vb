Imports System.Net.Sockets
Imports SmartIMS

''' <summary>
''' The main window started through its own code, with the settings file beside the program.
''' </summary>
Public Class ServerStartTests

  ''' <summary>
  ''' Binding to port 0 lets the operating system pick an unused loopback port. The port is read
  ''' from the bound endpoint and the listener is stopped, leaving the port for the server to take.
  ''' </summary>
  Friend Shared Function FreePort() As Integer
    Dim objListener As New TcpListener(Net.IPAddress.Loopback, 0)
    objListener.Start()
    Dim intPort = CType(objListener.LocalEndpoint, Net.IPEndPoint).Port
    objListener.Stop()
    Return intPort
  End Function

  ''' <summary>
  ''' A completed TCP connect means something accepts on the port. The connection is disposed at
  ''' once. Only a SocketException, such as a refused connection, counts as not listening; any other
  ''' exception propagates.
  ''' </summary>
  Friend Shared Function Listening(ByVal intPort As Integer) As Boolean
    Try
      Using objClient As New TcpClient("127.0.0.1", intPort)
        Return True
      End Using
    Catch ex As SocketException
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Stops a server started by a test. The tray's Close Application ends the whole message loop
  ''' of the process, so tests that go on afterwards close the channel and dispose the window.
  ''' </summary>
  Friend Shared Sub StopServer(ByVal objForm As svr00000)
    ' Closing the channel releases the port, which ServerListensOnTheSavedPort then checks with
    ' Listening.
    objForm.serverChannel.Close()
    ' The tray icon is hidden before the form is disposed so that it does not stay in the tray.
    objForm.nfiMain.Visible = False
    objForm.Dispose()
  End Sub

  <Fact>
  Public Sub ServerListensOnTheSavedPortReadsEvaluationAndGoesToTheTray()
    Ui.Run(Sub()
      Dim strSaved = SmartServerEmbeddedDB.Instance.ServerPort
      Dim intPort = FreePort()
      ' UpdatePort returns True once the port is saved, so the window below reads the free port.
      Assert.True(SmartServerEmbeddedDB.Instance.UpdatePort(intPort.ToString))
      Dim objForm As New svr00000
      objForm.Show()
      ' DoEvents runs the messages queued by Show, so the server has started and the window has
      ' moved to the tray before the assertions.
      Application.DoEvents()
      Try
        Assert.True(Listening(intPort))
        Assert.Equal("Evaluation", objForm.txtLicense.EditValue)
        ' The window is hidden and the tray icon shown, and the status screen was opened as an MDI
        ' child.
        Assert.False(objForm.Visible)
        Assert.True(objForm.nfiMain.Visible)
        Assert.Contains(objForm.MdiChildren, Function(f) TypeOf f Is svr50010CurrentConnectionStatus)
      Finally
        StopServer(objForm)
        SmartServerEmbeddedDB.Instance.UpdatePort(strSaved)
      End Try
      ' After StopServer the port no longer accepts connections.
      Assert.False(Listening(intPort))
    End Sub)
  End Sub

  <Fact>
  Public Sub BadPortShowsThePortMessageAndDoesNotListen()
    Ui.Run(Sub()
      Dim strSaved = SmartServerEmbeddedDB.Instance.ServerPort
      ' 70000 is outside the TCP port range of 0 to 65535.
      Assert.True(SmartServerEmbeddedDB.Instance.UpdatePort("70000"))
      Dim strMessage As String = Nothing
      Dim objForm As New svr00000
      Using objDialogs As New Dialogs
        ' The answer is registered before Show because the error box appears during Show. Its
        ' message is read and the box closed.
        objDialogs.Answer(Function(f) f.Text = "Error" AndAlso f.Visible,
                          Sub(f)
                            strMessage = CType(f, DevExpress.XtraEditors.XtraMessageBoxForm).MessageLabel.Text
                            f.Close()
                          End Sub)
        objForm.Show()
        Assert.Equal(0, objDialogs.Pending)
      End Using
      Try
        Assert.Contains("('70000') cannot be used", strMessage)
        ' The channel stays inactive after the refused port.
        Assert.False(objForm.serverChannel.Active)
      Finally
        StopServer(objForm)
        SmartServerEmbeddedDB.Instance.UpdatePort(strSaved)
      End Try
    End Sub)
  End Sub

End Class
