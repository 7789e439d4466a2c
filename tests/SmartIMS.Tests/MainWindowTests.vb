Imports SmartIMS
Imports DevExpress.XtraEditors

''' <summary>
''' The main window's commands, each pressed through the window's own buttons, links, tray menu,
''' keys and timers, with the server started as the program starts it.
''' </summary>
Public Class MainWindowTests

  ''' <summary>
  ''' The server is always moved to a free port before the window is shown, and the saved port is
  ''' restored afterwards, so a test never uses or changes the configured port.
  ''' </summary>
  Private Shared Sub WithServer(ByVal body As Action(Of svr00000))
    Ui.Run(Sub()
      Dim strSaved = SmartServerEmbeddedDB.Instance.ServerPort
      ' The assertion makes the test fail at once if the new port cannot be stored, before a
      ' window is opened on the wrong port.
      Assert.True(SmartServerEmbeddedDB.Instance.UpdatePort(ServerStartTests.FreePort().ToString))
      Dim objForm As New svr00000
      objForm.Show()
      ' DoEvents handles the messages queued by Show before the body runs, so the window has
      ' finished starting up.
      Application.DoEvents()
      Try
        body(objForm)
      Finally
        ' Finally stops the server before the old port is written back, even when the body fails.
        ServerStartTests.StopServer(objForm)
        SmartServerEmbeddedDB.Instance.UpdatePort(strSaved)
      End Try
    End Sub)
  End Sub

  ''' <summary>Answers a message box with the given caption, keeping its text.</summary>
  Private Shared Function Reply(ByVal objDialogs As Dialogs, ByVal strCaption As String, ByVal texts As List(Of String), Optional ByVal eAnswer As DialogResult = DialogResult.No) As Dialogs
    ' Boxes are matched by caption and visibility; each answered box appends its message text to
    ' texts, so texts holds the messages in the order they appeared. Setting DialogResult closes
    ' the modal box, with No as the default answer.
    Return objDialogs.Answer(Function(f) TypeOf f Is XtraMessageBoxForm AndAlso f.Text = strCaption AndAlso f.Visible,
                             Sub(f)
                               texts.Add(CType(f, XtraMessageBoxForm).MessageLabel.Text)
                               f.DialogResult = eAnswer
                             End Sub)
  End Function

  Private Shared Function Shown(Of T As Form)(ByVal objDialogs As Dialogs, Optional ByVal act As Action(Of Form) = Nothing) As Dialogs
    ' With no action given, the matching form is simply closed.
    Return objDialogs.Answer(Function(f) TypeOf f Is T AndAlso f.Visible, If(act, Sub(f) f.Close()))
  End Function

  ''' <summary>A link of the status screen, with the window brought up from the tray as a user does.</summary>
  Private Shared Function Link(ByVal objForm As svr00000, ByVal strCommand As String) As SimpleButton
    ' The window is first brought up from the tray so that its status child exists; the control
    ' name is then built from the command, e.g. "Activate" gives "licenseActivateLink", and an
    ' unknown name fails at the (0) index.
    objForm.PropertiesToolStripMenuItem.PerformClick()
    Dim objStatus = objForm.MdiChildren.OfType(Of svr50010CurrentConnectionStatus).First()
    Return CType(objStatus.Controls.Find("license" & strCommand & "Link", True)(0), SimpleButton)
  End Function

  ''' <summary>
  ''' A key reaching the shown window: with no window manager under Xvfb no window is ever active,
  ''' so the key is handed to the form as its key preview hands it on.
  ''' </summary>
  Private Shared Sub Press(ByVal objForm As svr00000, ByVal eKeys As Keys)
    objForm.PropertiesToolStripMenuItem.PerformClick()
    ' OnKeyDown is protected, so Raise calls it by reflection; DoEvents then lets whatever the key
    ' opened or changed be handled.
    Raise(GetType(Control), objForm, "OnKeyDown", New KeyEventArgs(eKeys))
    Application.DoEvents()
  End Sub

  ''' <summary>Raises an event of a control or component as Windows Forms raises it (its On... method).</summary>
  Private Shared Sub Raise(ByVal objType As Type, ByVal objTarget As Object, ByVal strMethod As String, ByVal objArgs As EventArgs)
    ' The flags include NonPublic because the On... methods are protected; a misspelt name makes
    ' GetMethod return Nothing, and the test then fails on Invoke.
    objType.GetMethod(strMethod, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).Invoke(objTarget, {objArgs})
  End Sub

  ''' <summary>One tick of one of the main window's own timers.</summary>
  Private Shared Sub Tick(ByVal objForm As svr00000, ByVal strTimer As String)
    Raise(GetType(Timer), Clock(objForm, strTimer), "OnTick", EventArgs.Empty)
  End Sub

  Private Shared Function Clock(ByVal objForm As svr00000, ByVal strTimer As String) As Timer
    ' The timer is read from the private instance field named with a leading underscore, e.g.
    ' "timerCleaner" is read from "_timerCleaner", and is ticked directly rather than waiting for
    ' its interval.
    Return CType(GetType(svr00000).GetField("_" & strTimer, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(objForm), Timer)
  End Function

  ''' <summary>
  ''' Runs a command that ends the program. Mono's Application.Exit would end every message loop of
  ''' the test process, so a form opened here refuses the exit's closing call; the forms before it
  ''' (the main window among them) close as the exit closes them. Returns the close reasons it saw.
  ''' </summary>
  Private Shared Function Exiting(ByVal command As Action) As List(Of CloseReason)
    Dim reasons As New List(Of CloseReason)
    ' The guard is kept off the taskbar and placed at -2000,-2000, so it never shows on the
    ' screen.
    Using objGuard As New Form With {.ShowInTaskbar = False, .StartPosition = FormStartPosition.Manual, .Location = New Point(-2000, -2000)}
      AddHandler objGuard.FormClosing, Sub(o, e)
                                         reasons.Add(e.CloseReason)
                                         ' Cancelling keeps the guard open, so the exit cannot end
                                         ' the test's message loop; each closing call it receives
                                         ' adds its reason to the list.
                                         e.Cancel = True
                                       End Sub
      ' The guard is shown before the command runs, so it is open when the exit goes through the
      ' open forms.
      objGuard.Show()
      command()
    End Using
    Return reasons
  End Function

  <Fact>
  Public Sub TrayMenuShowsAndHidesTheWindow()
    WithServer(Sub(objForm)
      objForm.PropertiesToolStripMenuItem.PerformClick()
      Assert.True(objForm.Visible)
      ' biClose only hides the window; the tray icon stays visible, so the program keeps running.
      objForm.biClose.PerformClick()
      Assert.False(objForm.Visible)
      Assert.True(objForm.nfiMain.Visible)
      objForm.PropertiesToolStripMenuItem.PerformClick()
      objForm.MinimizeToTrayToolStripMenuItem.PerformClick()
      Assert.False(objForm.Visible)
    End Sub)
  End Sub

  <Fact>
  Public Sub TrayDoubleClickRestoresAndHidesTheWindow()
    WithServer(Sub(objForm)
      ' A double-click on the tray icon toggles the window: the first one shows it in the normal
      ' state, and the second one hides it.
      Raise(GetType(NotifyIcon), objForm.nfiMain, "OnDoubleClick", EventArgs.Empty)
      Assert.True(objForm.Visible)
      Assert.Equal(FormWindowState.Normal, objForm.WindowState)
      Raise(GetType(NotifyIcon), objForm.nfiMain, "OnDoubleClick", EventArgs.Empty)
      Assert.False(objForm.Visible)
    End Sub)
  End Sub

  <Fact>
  Public Sub CloseApplicationClosesTheChannelAndEndsTheProgram()
    WithServer(Sub(objForm)
      ' The port is read before the exit, so the check after it still knows which channel to
      ' probe.
      Dim intPort = CInt(SmartServerEmbeddedDB.Instance.ServerPort)
      Dim reasons = Exiting(Sub() objForm.CloseApplicationToolStripMenuItem.PerformClick())
      ' Assert.Single also proves that the exit reached the guard exactly once.
      Assert.Equal(CloseReason.ApplicationExitCall, Assert.Single(reasons))
      Assert.True(objForm.IsDisposed)
      Assert.False(ServerStartTests.Listening(intPort))
    End Sub)
  End Sub

  <Fact>
  Public Sub SwitchEndsTheProgramAndReportsTheMissingSwitcher()
    WithServer(Sub(objForm)
      Dim texts As New List(Of String)
      Dim reasons As List(Of CloseReason) = Nothing
      Using objDialogs As New Dialogs
        ' The confirmation is answered Yes and comes first, so the switcher's error message,
        ' answered OK, is texts(1).
        Reply(objDialogs, "Confirmation", texts, DialogResult.Yes)
        Reply(objDialogs, "Smart Switcher", texts, DialogResult.OK)
        reasons = Exiting(Sub() objForm.biSwitch.PerformClick())
        Assert.Equal(0, objDialogs.Pending)
      End Using
      Assert.Equal(CloseReason.ApplicationExitCall, Assert.Single(reasons))
      Assert.True(objForm.IsDisposed)
      Assert.Equal("Failed to start Smart Switcher Program. (SmartSwitcherX.exe)", texts(1))
    End Sub)
  End Sub

  <Fact>
  Public Sub CleanerDeletesDataSyncFilesOlderThanSevenDays()
    WithServer(Sub(objForm)
      Dim strFolder = Path.Combine(Application.StartupPath, "DataSync")
      Directory.CreateDirectory(strFolder)
      Dim strOld = Path.Combine(strFolder, "old.xml"), strNew = Path.Combine(strFolder, "new.xml")
      File.WriteAllText(strOld, "") : File.WriteAllText(strNew, "")
      ' The two ages, 7.1 and 6.9 days, lie 0.1 day (2.4 hours) on either side of the seven-day
      ' limit, so only the old file is deleted.
      File.SetLastWriteTime(strOld, Now.AddDays(-7.1))
      File.SetLastWriteTime(strNew, Now.AddDays(-6.9))
      Try
        Tick(objForm, "timerCleaner")
        Assert.False(File.Exists(strOld))
        Assert.True(File.Exists(strNew))
      Finally
        ' The recursive delete removes the folder whatever files remain in it.
        Directory.Delete(strFolder, True)
      End Try
    End Sub)
  End Sub

  ''' <summary>
  ''' The restart itself starts the program again (Application.Restart), which cannot happen inside
  ''' the test run; here the timer is on when the setting asks for it and a tick on a day the server
  ''' has already restarted leaves it running.
  ''' </summary>
  <Fact>
  Public Sub ScheduledRestartTimerFollowsTheSetting()
    Dim strDat = SmartServerEmbeddedDB.Instance.DatasetFile
    ' The whole dataset file is saved as text and written back in Finally, undoing both setting
    ' changes below.
    Dim strSaved = File.ReadAllText(strDat)
    Try
      Assert.True(SmartServerEmbeddedDB.Instance.UpdateRestartSetting(True, "12:00 AM"))
      ' Marking today as already restarted means the tick must not restart the program, even with
      ' the time set to 12:00 AM.
      Assert.True(SmartServerEmbeddedDB.Instance.UpdateLastRestartDate())
      WithServer(Sub(objForm)
        Assert.True(Clock(objForm, "timerRestart").Enabled)
        Tick(objForm, "timerRestart")
        ' A channel still listening shows that the tick left the server running.
        Assert.True(ServerStartTests.Listening(CInt(SmartServerEmbeddedDB.Instance.ServerPort)))
      End Sub)
    Finally
      File.WriteAllText(strDat, strSaved)
    End Try
  End Sub

  <Fact>
  Public Sub WarmupAndReportPumpRunInTheBackground()
    WithServer(Sub(objForm)
      Dim strCsv = SmartServerStartupTelemetry.Instance.CsvPath
      ' The line count is taken before the ticks, so only lines written afterwards are searched.
      Dim intLines = File.ReadAllLines(strCsv).Length
      Tick(objForm, "timerWarmupRefresh")
      Tick(objForm, "timerReportPrep")
      Assert.True(SmartReportPrepWorker.Instance.IsBusy)
      Dim datUntil = Now.AddSeconds(60)
      ' The loop pumps messages every 50 ms until the report worker is idle and the background
      ' login has finished, for at most 60 seconds; on a timeout it falls through to the
      ' assertions, which then fail.
      While (SmartReportPrepWorker.Instance.IsBusy OrElse Not SmartBackgroundLogin.Instance.IsMyWorkerWorkDone) AndAlso Now < datUntil
        Application.DoEvents()
        Threading.Thread.Sleep(50)
      End While
      Assert.False(SmartReportPrepWorker.Instance.IsBusy)
      Assert.Contains(File.ReadAllLines(strCsv).Skip(intLines), Function(l) l.Contains(",Warmup.End,"))
    End Sub)
  End Sub

  <Fact>
  Public Sub StopAndStartServiceCloseAndOpenTheChannel()
    WithServer(Sub(objForm)
      Dim intPort = CInt(SmartServerEmbeddedDB.Instance.ServerPort)
      ' Stop and Start each switch the channel and swap which of the two buttons is enabled.
      objForm.biConnectionStop.PerformClick()
      Assert.False(ServerStartTests.Listening(intPort))
      Assert.True(objForm.biConnectionStart.Enabled)
      Assert.False(objForm.biConnectionStop.Enabled)
      objForm.biConnectionStart.PerformClick()
      Assert.True(ServerStartTests.Listening(intPort))
      Assert.False(objForm.biConnectionStart.Enabled)
      Assert.True(objForm.biConnectionStop.Enabled)
    End Sub)
  End Sub

  <Fact>
  Public Sub ConnectionSetupOpensAndTheStatusScreenRereadsTheSavedSettings()
    WithServer(Sub(objForm)
      ' The current timeout is saved so that Finally can put it back after the test stores 1234.
      Dim intSeconds = SmartServerEmbeddedDB.Instance.SessionTimeoutSeconds()
      Try
        Using objDialogs As New Dialogs
          ' Saved while the screen is open, as its Save does; its own validation holds a plain close
          ' back under Mono, so the dialog is cancelled.
          Shown(Of svr20010SetupConnection)(objDialogs, Sub(f)
                                                          ' The value is stored while the dialog is still
                                                          ' open, as the screen's own Save stores it;
                                                          ' cancelling then closes the dialog.
                                                          SmartServerEmbeddedDB.Instance.UpdateSessionTimeoutSeconds(1234)
                                                          f.DialogResult = DialogResult.Cancel
                                                        End Sub)
          objForm.biSetupConnection.PerformClick()
          Assert.Equal(0, objDialogs.Pending)
        End Using
        Dim objStatus = objForm.MdiChildren.OfType(Of svr50010CurrentConnectionStatus).First()
        ' The status screen showing 1234 proves it re-read the settings after the dialog closed.
        Assert.Equal(1234, CInt(objStatus.txtSessionTimeoutSeconds.EditValue))
      Finally
        SmartServerEmbeddedDB.Instance.UpdateSessionTimeoutSeconds(intSeconds)
      End Try
    End Sub)
  End Sub

  <Fact>
  Public Sub ActivateLinkReachesTheLicenceServer()
    WithServer(Sub(objForm)
      Dim texts As New List(Of String)
      Dim buttons As New List(Of Button)
      Using objDialogs As New Dialogs
        objDialogs.Answer(Function(f) TypeOf f Is SLR.FormActivation AndAlso f.Visible, Sub(f)
                                                                                       ' The buttons are captured while the form is open,
                                                                                       ' so their laid-out sizes can be checked after it
                                                                                       ' closes.
                                                                                       buttons.AddRange({"btnActivateCover", "buttonManualAct"}.Select(Function(n) CType(f.Controls.Find(n, True)(0), Button)))
                                                                                       Dialogs.Click(f, "btnOnlineActivation")
                                                                                     End Sub)
        objDialogs.CloseMessage(SLR.SmartLicenseAgent.ServerCaption)
        objDialogs.Answer(Function(f) TypeOf f Is SLR.FormActivation AndAlso f.Visible, Sub(f) Dialogs.Click(f, "buttonClose"))
        ' The last box, "License Activation", is answered with the default No, and its text is
        ' texts(0).
        Reply(objDialogs, "License Activation", texts)
        Link(objForm, "Activate").PerformClick()
        Assert.Equal(0, objDialogs.Pending)
      End Using
      Assert.Contains("restart", texts(0))
      ' The dialog as the server lays it out gives each button the room its caption needs.
      Assert.All(buttons, Sub(b)
                            ' A button needs its measured caption plus 8 pixels each way, e.g. a
                            ' 60x13 caption needs at least 68x21; the failure message names the
                            ' button and gives its size.
                            Dim objRoom = Size.Add(TextRenderer.MeasureText(b.Text, b.Font), New Size(8, 8))
                            Assert.True(objRoom.Width <= b.Width AndAlso objRoom.Height <= b.Height, b.Name & " " & b.Size.ToString)
                          End Sub)
    End Sub)
  End Sub

  <Fact>
  Public Sub DetailsLinkOpensLicenceInformation()
    WithServer(Sub(objForm)
      Using objDialogs As New Dialogs
        Shown(Of svr00010LicenseInformation)(objDialogs, Sub(f)
                                                           ' Controls is searched one level deep only, so the
                                                           ' cover info must lie directly on the form.
                                                           Assert.NotEmpty(f.Controls.OfType(Of SmartCoverInfo))
                                                           f.Close()
                                                         End Sub)
        Link(objForm, "Details").PerformClick()
        Assert.Equal(0, objDialogs.Pending)
      End Using
      ' A letter typed afterwards is offered to the window's mnemonics, and the search comes back.
      GetType(Form).GetMethod("ProcessMnemonic", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(objForm, {"l"c})
    End Sub)
  End Sub

  <Fact>
  Public Sub DownloadLinkIsRefusedWhileEvaluation()
    WithServer(Sub(objForm)
      Dim texts As New List(Of String)
      Using objDialogs As New Dialogs
        Reply(objDialogs, "Download License File", texts, DialogResult.OK)
        ' The only expected box is the download refusal, answered OK.
        Link(objForm, "Download").PerformClick()
        Assert.Equal(0, objDialogs.Pending)
      End Using
      Assert.Equal("The license is not activated.", texts(0))
    End Sub)
  End Sub

  <Fact>
  Public Sub DeactivateShowsWithShiftF1AndRefusesAWrongPassword()
    WithServer(Sub(objForm)
      objForm.PropertiesToolStripMenuItem.PerformClick()
      ' Shift+F1 reaches the form the way Press delivers a key, after the window is brought up
      ' from the tray.
      Raise(GetType(Control), objForm, "OnKeyDown", New KeyEventArgs(Keys.Shift Or Keys.F1))
      Assert.Equal(DevExpress.XtraBars.BarItemVisibility.Always, objForm.biDeactivateLicense.Visibility)
      ' The ribbon shows the item at once: its button lies within its group's strip.
      Dim items As New List(Of ToolStripItem)
      ' walk is declared first so the lambda can call itself, collecting the items of every
      ' ToolStrip nested anywhere under the ribbon.
      Dim walk As Action(Of Control) = Nothing
      walk = Sub(c)
               If TypeOf c Is ToolStrip Then items.AddRange(CType(c, ToolStrip).Items.Cast(Of ToolStripItem))
               For Each objChild As Control In c.Controls : walk(objChild) : Next
             End Sub
      walk(objForm.RibbonControl1)
      ' Single requires that exactly one ribbon item carries the deactivate caption.
      Dim objItem = items.Single(Function(i) i.Text = objForm.biDeactivateLicense.Caption)
      ' The item's bounds must lie inside its owner's client area, i.e. the button is visible at
      ' once.
      Assert.True(objItem.Owner.ClientRectangle.Contains(objItem.Bounds))
      Dim texts As New List(Of String)
      Using objDialogs As New Dialogs
        ' The password form is cancelled, and the following Error box is expected to report the
        ' incorrect password.
        objDialogs.Answer(Function(f) f.Text = "License De-Activation" AndAlso f.Visible, Sub(f)
                                                                                          Dialogs.Click(f, "btnCancel")
                                                                                        End Sub)
        Reply(objDialogs, "Error", texts, DialogResult.OK)
        objForm.biDeactivateLicense.PerformClick()
        Assert.Equal(0, objDialogs.Pending)
      End Using
      Assert.StartsWith("Incorrect password.", texts(0))
    End Sub)
  End Sub

  <Fact>
  Public Sub CtrlLAsksForThePasswordOfTheExpiryDate()
    WithServer(Sub(objForm)
      Dim texts As New List(Of String)
      Using objDialogs As New Dialogs
        ' The expiry form is cancelled without a password, which leads to the error box answered
        ' next.
        objDialogs.Answer(Function(f) f.Text = "Configure License Expiry Date" AndAlso f.Visible, Sub(f) Dialogs.Click(f, "btnCancel"))
        Reply(objDialogs, "Error on Configure License Expiry Date", texts, DialogResult.OK)
        Press(objForm, Keys.Control Or Keys.L)
        Assert.Equal(0, objDialogs.Pending)
      End Using
      Assert.StartsWith("Incorrect password.", texts(0))
    End Sub)
  End Sub

  <Fact>
  Public Sub UpdatesAsksForTheUpdater()
    WithServer(Sub(objForm)
      Using objDialogs As New Dialogs
        ' The updater selection is closed without choosing, and the click returns.
        objDialogs.Answer(Function(f) f.Text = "Select Smart Updater" AndAlso f.Visible, Sub(f) f.Close())
        objForm.biCheckUpdates.PerformClick()
        Assert.Equal(0, objDialogs.Pending)
      End Using
    End Sub)
  End Sub

  <Fact>
  Public Sub DatabaseAndSocketScreensOpen()
    WithServer(Sub(objForm)
      Using objDialogs As New Dialogs
        ' Each step is queued before its click, because each click blocks until its modal screen
        ' closes.
        Shown(Of svr50050DatabaseNew)(objDialogs)
        objForm.btnDatabaseNew.PerformClick()
        Shown(Of svr50030DatabaseBackup)(objDialogs)
        objForm.btnDatabaseBackup.PerformClick()
        Shown(Of svr50040DatabaseRestore)(objDialogs)
        objForm.btnDatabaseRestore.PerformClick()
        Shown(Of svr50060SocketNew)(objDialogs)
        objForm.btnSocketNew.PerformClick()
        Assert.Equal(0, objDialogs.Pending)
      End Using
    End Sub)
  End Sub

  <Fact>
  Public Sub SessionListOpensInTheWindow()
    WithServer(Sub(objForm)
      objForm.PropertiesToolStripMenuItem.PerformClick()
      objForm.biApplicationLog.PerformClick()
      ' Single requires exactly one session list among the window's MDI children.
      Dim objList = objForm.MdiChildren.OfType(Of svr50020SessionManagement).Single()
      Assert.True(objList.Visible)
      objList.Close()
    End Sub)
  End Sub

  <Fact>
  Public Sub AddDesktopShortcutWritesTheShortcut()
    WithServer(Sub(objForm)
      ' The ".lnk" name is only the file name; the Shell stub's Shortcut.Save writes desktop-entry
      ' text into it.
      Dim strFile = Path.Combine(My.Computer.FileSystem.SpecialDirectories.Desktop, "DynaMod Server Socket " & SmartServerEmbeddedDB.Instance.ServerPort & ".lnk")
      Dim texts As New List(Of String)
      Using objDialogs As New Dialogs
        Reply(objDialogs, "Desktop Shortcut", texts, DialogResult.Yes)
        objForm.btnSocketAddDesktopShortcut.PerformClick()
        Assert.Equal(0, objDialogs.Pending)
      End Using
      ' On a "/" separator, Save prefixes an .exe target with env MONO_IOMAP=all mono and quotes
      ' its full path, so the Exec line holds a quoted path that starts with "/".
      Try
        ' It starts the program as the README does, from any folder.
        Assert.Contains("Exec=env MONO_IOMAP=all mono ""/", File.ReadAllText(strFile))
      Finally
        File.Delete(strFile)
      End Try
    End Sub)
  End Sub

  <Fact>
  Public Sub AppearanceListChangesTheSkin()
    WithServer(Sub(objForm)
      ' Setting the list's value switches the default look and feel to that skin straight away.
      objForm.ddlBonusSkin.EditValue = "Office 2019 Colorful"
      Assert.Equal("Office 2019 Colorful", objForm.DefaultLookAndFeel1.LookAndFeel.SkinName)
      ' Down in the status bar's box picks the next skin, and the box shows it.
      Dim objBox = objForm.RibbonStatusBar1.Strip.Items.OfType(Of ToolStripControlHost).Select(Function(h) h.Control).OfType(Of ComboBoxEdit).Single()
      ' Down in the status bar's box moves to another skin, and the box's text must follow the
      ' skin that is applied.
      Raise(GetType(Control), objBox, "OnKeyDown", New KeyEventArgs(Keys.Down))
      Assert.NotEqual("Office 2019 Colorful", objForm.DefaultLookAndFeel1.LookAndFeel.SkinName)
      Assert.Equal(objForm.DefaultLookAndFeel1.LookAndFeel.SkinName, objBox.Text)
    End Sub)
  End Sub

End Class
