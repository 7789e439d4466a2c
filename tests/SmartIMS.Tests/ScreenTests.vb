Imports SmartIMS
Imports DevExpress.XtraEditors

''' <summary>
''' The admin screens opened as the main window opens them, driven through their own controls.
''' The settings files beside the program are put back after each test that changes them.
''' </summary>
Public Class ScreenTests
  ''' <summary>
  ''' Folder is the directory of the assembly that holds the main window type, so both paths below
  ''' point at the settings files the program itself reads beside its binaries.
  ''' </summary>
  Private Shared ReadOnly Folder As String = Path.GetDirectoryName(GetType(svr00000).Assembly.Location)
  ''' <summary>
  ''' These paths are fixed when the class loads, so a test that rewrites either file must run
  ''' inside KeepingSettings.
  ''' </summary>
  Private Shared ReadOnly DatFile As String = Path.Combine(Folder, "SmartIMSServer.dat")
  Private Shared ReadOnly ConnFile As String = Path.Combine(Folder, "SmartIMS.daConnections")

  ''' <summary>Runs a test body on the forms thread and puts both settings files back afterwards.</summary>
  Private Shared Sub KeepingSettings(ByVal body As Action)
    ' Both files are read as raw bytes before the body runs, so the restore is byte for byte
    ' whatever their encoding. If either file is missing, this line throws before the body runs
    ' and nothing is changed.
    Dim dat = File.ReadAllBytes(DatFile), conn = File.ReadAllBytes(ConnFile)
    Try
      ' An exception from the body still passes through the Finally below, so the files are
      ' written back whether the test passes or fails.
      Ui.Run(body)
    Finally
      File.WriteAllBytes(DatFile, dat)
      File.WriteAllBytes(ConnFile, conn)
    End Try
  End Sub

  ''' <summary>
  ''' Searches depth first through the whole control tree and returns the first Button whose
  ''' caption, with the ampersand mnemonic markers removed, equals text exactly. For example,
  ''' "&amp;Yes" matches "Yes". It returns Nothing when no control matches.
  ''' </summary>
  Private Shared Function FindButton(ByVal parent As Control, ByVal text As String) As Button
    For Each c As Control In parent.Controls
      ' The control itself is tested before its children, so the first match in tree order wins.
      If TypeOf c Is Button AndAlso c.Text.Replace("&", "") = text Then Return CType(c, Button)
      Dim inner = FindButton(c, text)
      If inner IsNot Nothing Then Return inner
    Next
    Return Nothing
  End Function

  ''' <summary>
  ''' Collects the Text of every descendant of parent, parents before their children, but not
  ''' parent's own caption. Callers use Assert.Contains on the list, which needs an element equal to
  ''' the whole expected string, not a substring of one.
  ''' </summary>
  Private Shared Function Texts(ByVal parent As Control) As List(Of String)
    Dim all As New List(Of String)
    For Each c As Control In parent.Controls
      all.Add(c.Text)
      all.AddRange(Texts(c))
    Next
    Return all
  End Function

  ''' <summary>Presses a button of the next visible window with this caption, noting what it said.</summary>
  Private Shared Function Press(ByVal d As Dialogs, ByVal caption As String, ByVal button As String, Optional said As List(Of String) = Nothing) As Dialogs
    ' The answer matches on both caption and visibility, so a hidden window with the same caption
    ' is passed over. The result of Answer is returned unchanged.
    Return d.Answer(Function(f) f.Text = caption AndAlso f.Visible,
                    Sub(f)
                      ' For a DevExpress message box the text of its message label is recorded;
                      ' any other window falls back to its caption. Nothing is recorded when no
                      ' list was passed.
                      said?.Add(If(TryCast(f, XtraMessageBoxForm)?.MessageLabel.Text, f.Text))
                      ' The button is looked up by caption with mnemonics ignored, as FindButton
                      ' does.
                      FindButton(f, button).PerformClick()
                    End Sub)
  End Function

  ''' <summary>Opens a screen as a dialog, runs the steps inside it, and closes it when they are done.</summary>
  Private Shared Sub InDialog(Of T As Form)(ByVal screen As T, ByVal steps As Action(Of T), ByVal d As Dialogs)
    ' The steps run inside the answer handler rather than on this method's own stack, so a failure
    ' is held here and raised only after the dialog has closed.
    Dim objError As Exception = Nothing
    d.Answer(Function(f) f Is screen AndAlso f.Visible,
             Sub(f)
               ' Catching every exception makes sure the close below is still queued when an
               ' assertion fails. Otherwise ShowDialog would never return.
               Try
                 steps(screen)
               Catch ex As Exception
                 objError = ex
               End Try
               ' The close is posted with BeginInvoke, so it runs from the modal loop after the
               ' handler has returned rather than in the middle of it.
               screen.BeginInvoke(New MethodInvoker(AddressOf screen.Close))
             End Sub)
    ' ShowDialog blocks until the queued Close runs. Answers registered before this call,
    ' including those that the steps register, are served while it is open.
    screen.ShowDialog()
    ' ExceptionDispatchInfo rethrows the captured exception with its original stack trace, so a
    ' failed assertion points at the step that failed.
    If objError IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(objError).Throw()
    ' Zero pending answers means every expected window, including each one a Press call prepared,
    ' actually appeared.
    Assert.Equal(0, d.Pending)
  End Sub

  <Fact>
  Public Sub ConnectionSetupSavesANewConnectionAndThePort()
    KeepingSettings(Sub()
      Dim said As New List(Of String)
      ' Using disposes both the dialog watcher and the screen when the block ends, even after a
      ' failure.
      Using d As New Dialogs, screen As New svr20010SetupConnection
        InDialog(screen, Sub(s)
                           ' The settings start with a single definition named Main; the
                           ' duplicate-name test relies on the same single row.
                           Assert.Equal("Main", s.gvMaster.GetRowCellValue(0, "Name"))
                           s.txtPort.Text = "8123"
                           ' The new row gets a name and a PostgreSQL connection string. Both are
                           ' found in the saved file afterwards.
                           s.gvMaster.AddNewRow()
                           s.gvMaster.SetFocusedRowCellValue("Name", "Second")
                           s.gvMaster.SetFocusedRowCellValue("ConnectionString", "PostgreSQL.NET?Server=localhost;Database=ims")
                           ' Clicks on the Default cells tick Second's and untick Main's.
                           Dim g = s.grdMaster.InnerGrid
                           ' Row 1 is clicked before row 0, so for a moment both rows are ticked;
                           ' the second click clears Main. The regex count below then finds
                           ' exactly one default.
                           For Each row In {1, 0}
                             ' CurrentCell is set first so that the click handler sees the clicked
                             ' cell as the focused one.
                             g.CurrentCell = g("colDefault", row)
                             ' OnCellContentClick is a protected member of DataGridView, so
                             ' reflection with Instance and NonPublic calls it directly. It raises
                             ' CellContentClick as a real click on the checkbox would, with no
                             ' mouse needed.
                             GetType(DataGridView).GetMethod("OnCellContentClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(g, {New DataGridViewCellEventArgs(g.CurrentCell.ColumnIndex, row)})
                           Next
                           ' Both answers are registered before the save click. said(0) becomes
                           ' the confirmation text and said(1) the reminder, which the assertion
                           ' after the dialog expects to mention a restart.
                           Press(d, "Save Settings", "Yes", said)
                           Press(d, "Reminder", "OK", said)
                           s.btnSaveSetting.PerformClick()
                           ' Known leftover: after a save, closing still asks to save once more.
                           Press(d, "Save Change", "No", said)
                         End Sub, d)
      End Using
      Assert.Contains("restart application", said(1))
      Assert.Contains("<Name>Second</Name>", File.ReadAllText(ConnFile))
      Assert.Contains("PostgreSQL.NET?Server=localhost;Database=ims", File.ReadAllText(ConnFile))
      ' Counting the Default elements proves that only one definition is marked as default in the
      ' saved file.
      Assert.Equal(1, Text.RegularExpressions.Regex.Matches(File.ReadAllText(ConnFile), "<Default>True</Default>").Count)
      ' The port is read back through the embedded settings singleton, not by parsing the file, so
      ' the test checks the value the program itself will use.
      Assert.Equal("8123", SmartServerEmbeddedDB.Instance.ServerPort())
    End Sub)
  End Sub

  <Fact>
  Public Sub ConnectionSetupRefusesADuplicateNameAndABadPortRevertsAndAsksOnClose()
    KeepingSettings(Sub()
      Dim said As New List(Of String)
      ' The file text and the port are captured first, so the end of the test can prove that
      ' neither the refused row nor the bad port was persisted.
      Dim before = File.ReadAllText(ConnFile), strPort = SmartServerEmbeddedDB.Instance.ServerPort()
      Using d As New Dialogs, screen As New svr20010SetupConnection
        InDialog(screen, Sub(s)
                           s.gvMaster.AddNewRow()
                           ' "main" differs from the existing Main only in case, and said(0) must
                           ' report that the name must be unique. The uniqueness check therefore
                           ' ignores case.
                           s.gvMaster.SetFocusedRowCellValue("Name", "main")
                           s.gvMaster.SetFocusedRowCellValue("ConnectionString", "MSSQL.NET?Server=x;Database=y")
                           Press(d, "Connection Details Required", "OK", said)
                           s.btnSaveSetting.PerformClick()
                           ' Undo drops the refused row, bringing the grid back to its one saved
                           ' definition.
                           s.btnUndoSettings.PerformClick()
                           Assert.Equal(1, s.gvMaster.DataRowCount)
                           ' 70000 is above 65535, the largest TCP port, and said(1) must quote
                           ' that limit.
                           s.txtPort.Text = "70000"
                           Press(d, "Check Port Number", "OK", said)
                           s.btnSaveSetting.PerformClick()
                           ' Closing with the unsaved port asks to save; No closes without saving.
                           Press(d, "Save Change", "No", said)
                         End Sub, d)
      End Using
      Assert.Contains("Name must be unique", said(0))
      Assert.Contains("65535", said(1))
      ' There are three messages: the duplicate name, the port range, and the Save Change question
      ' on close.
      Assert.Equal(3, said.Count)
      Assert.Equal(before, File.ReadAllText(ConnFile))
      Assert.Equal(strPort, SmartServerEmbeddedDB.Instance.ServerPort())
    End Sub)
  End Sub

  <Fact>
  Public Sub ConnectionStringButtonParsesAndBuildsTheStringAndTestShowsSqlServersError()
    KeepingSettings(Sub()
      Dim said As New List(Of String)
      Dim strPassword As String = Nothing
      Using d As New Dialogs, screen As New svr20010SetupConnection
        InDialog(screen, Sub(s)
                           ' The handler for the connection dialog is registered before the editor
                           ' button that opens it is clicked. The first four assertions check the
                           ' values the dialog opens with, before any are changed.
                           d.Answer(Function(f) TypeOf f Is SmartROConnectionDialog AndAlso f.Visible,
                                    Sub(f)
                                      Dim c = CType(f, SmartROConnectionDialog)
                                      Assert.Equal(".\SQLEXPRESS", c.cboServerName.Text)
                                      Assert.Equal("DynaMod", c.cboDatabase.Text)
                                      Assert.True(c.chkNoLoginRequired.Checked)
                                      ' The server text uses SQL Server's host,port form with port
                                      ' 1, where nothing is expected to listen, so Test Connection
                                      ' reports a connection error instead of connecting.
                                      c.cboServerName.Text = "127.0.0.1,1"
                                      c.chkNoLoginRequired.Checked = False
                                      c.txtUserName.Text = "sa"
                                      ' The password contains an equals sign. The built string
                                      ' keeps it as written, and the second opening of the dialog
                                      ' parses it back whole.
                                      c.txtPassword.Text = "p=w"
                                      ' The Test Connection message is answered with OK. Its text
                                      ' is said(0), which only has to be non-empty because it
                                      ' carries SQL Server's own error.
                                      Press(d, "Test Connection", "OK", said)
                                      c.btnTestConnection.PerformClick()
                                      c.btnOK.PerformClick()
                                    End Sub)
                           s.gvMaster.FocusedColumn = s.gvMaster.Columns("ConnectionString")
                           ' CreateEditor on the repository button item gives a standalone
                           ' ButtonEdit. Clicking its first button runs the item's ButtonClick
                           ' handler, the same as in a grid cell, and that handler writes into the
                           ' focused row.
                           Dim cellEditor = CType(s.btnConnString.CreateEditor(), ButtonEdit)
                           cellEditor.PerformButtonClick(cellEditor.Properties.Buttons(0))
                           ' The string is built as the provider prefix, then Server, Database,
                           ' UserID and Password, each ending in a semicolon. UserID and Password
                           ' appear because no-login was unticked.
                           Assert.Equal("MSSQL.NET?Server=127.0.0.1,1;Database=DynaMod;UserID=sa;Password=p=w;", s.gvMaster.GetFocusedRowCellValue("ConnectionString"))
                           ' The second opening only records the password the dialog parsed from
                           ' the string it was given, then accepts it unchanged.
                           d.Answer(Function(f) TypeOf f Is SmartROConnectionDialog AndAlso f.Visible,
                                    Sub(f)
                                      strPassword = CType(f, SmartROConnectionDialog).txtPassword.Text
                                      CType(f, SmartROConnectionDialog).btnOK.PerformClick()
                                    End Sub)
                           cellEditor.PerformButtonClick(cellEditor.Properties.Buttons(0))
                           Press(d, "Save Change", "No", said)
                         End Sub, d)
      End Using
      Assert.Equal("p=w", strPassword)
      ' Two messages in all: the Test Connection result and the Save Change question, which
      ' appears because the edited cell was never saved.
      Assert.Equal(2, said.Count)
      Assert.NotEmpty(said(0))
    End Sub)
  End Sub

  <Fact>
  Public Sub LicenceExpiryDateLoadsAndSaves()
    KeepingSettings(Sub()
      ' The save also changes the in-memory licence singletons, which KeepingSettings does not
      ' restore, so the old value is kept here for the Finally below.
      Dim before = SmartLicenseInfo.Instance.ProductExpiryDate
      Using d As New Dialogs, screen As New svr20020SetupLicenseExpiryDate
        ' No close is queued here, unlike InDialog, so ShowDialog returns only if the save closes
        ' the screen itself.
        d.Answer(Function(f) f Is screen AndAlso f.Visible,
                 Sub(f)
                   ' The date loaded from the settings file is checked before it is changed.
                   Assert.Equal(New Date(3000, 1, 1), screen.txtLicenseExpiryDate.DateTime)
                   screen.txtLicenseExpiryDate.DateTime = New Date(2031, 5, 6)
                   screen.btnSave.PerformClick()
                 End Sub)
        screen.ShowDialog()
      End Using
      Try
        ' The file stores the date as year, month and day, separated by dashes, inside a
        ' LicenseExpiryDate element.
        Assert.Contains("<LicenseExpiryDate>2031-05-06</LicenseExpiryDate>", File.ReadAllText(DatFile))
        Assert.Equal(New Date(2031, 5, 6), SmartLicenseInfo.Instance.ProductExpiryDate)
      Finally
        ' Both singletons hold the expiry in memory, and both are set back to the value from
        ' before the test.
        SmartLicenseInfo.Instance.ProductExpiryDate = before
        SmartCover.Instance.ProductExpiryDate = before
      End Try
    End Sub)
  End Sub

  <Fact>
  Public Sub ConnectionStatusShowsTheSavedDefinitionsSettingsAndLicenceSummary()
    ' Nothing is saved here, so the settings files are not guarded.
    Ui.Run(Sub()
      Using screen As New svr50010CurrentConnectionStatus
        ' Show is used instead of ShowDialog, so the assertions below run at once on the open
        ' screen.
        screen.Show()
        ' The licence summary is refreshed before its labels are read.
        screen.UpdateLicenseSummary("", "")
        Assert.Equal("Main", screen.gvMaster.GetRowCellValue(0, "Name"))
        ' One grid row means the status screen lists only the saved Main definition.
        Assert.Equal(1, screen.grdMaster.InnerGrid.Rows.Count)
        Assert.Equal(SmartServerEmbeddedDB.Instance.ServerPort(), screen.txtPort.Text)
        Assert.Equal("10000", screen.txtSessionTimeoutSeconds.Text)
        ' Texts gives whole captions, so one label must read exactly "Evaluation" and another
        ' exactly "0 users".
        Assert.Contains("Evaluation", Texts(screen))
        Assert.Contains("0 users", Texts(screen))
        screen.Close()
      End Using
    End Sub)
  End Sub

  ''' <summary>Backup and restore: the list, the missing-file check, then SMO up to SQL Server's connection.</summary>
  <Fact>
  Public Sub BackupAndRestoreListTheDatabasesAndRunUpToSqlServer()
    Ui.Run(Sub()
      Dim said As New List(Of String)
      ' The target path is in the temp folder. The final assertion expects that no file was ever
      ' written there.
      Dim target = Path.Combine(Path.GetTempPath(), "scr8-backup.bak")
      Dim shown As List(Of String) = Nothing
      Using d As New Dialogs, backup As New svr50030DatabaseBackup
        InDialog(backup, Sub(s)
                           Assert.Equal("Main", s.lblName.Text)
                           ' Controls(name) finds only a direct child, so the transfer content
                           ' must sit at the top level of the screen.
                           Assert.NotNull(s.Controls("databaseTransferContent"))
                           ' The captions are captured while the screen is still open, and later
                           ' must include the navigator text "Record 1 of 1": one database is
                           ' listed.
                           shown = Texts(s)
                           ' The first click comes before any directory has been typed, and its
                           ' message is answered with OK.
                           Press(d, "Backup Database", "OK", said)
                           s.btnBackup.PerformClick()
                           s.txtBackupDirectory.Text = target
                           ' With a target set, Yes confirms the backup and OK dismisses its
                           ' outcome. SQL Server cannot be reached, so no backup file appears.
                           Press(d, "Backup Database", "Yes", said)
                           Press(d, "Backup Database", "OK", said)
                           s.btnBackup.PerformClick()
                           ' The progress label is empty after the attempt.
                           Assert.Equal("", s.lblProgress.Text)
                         End Sub, d)
      End Using
      Using d As New Dialogs, restore As New svr50040DatabaseRestore
        InDialog(restore, Sub(s)
                            Assert.Equal("Main", s.lblName.Text)
                            ' Restore follows the same order as backup: a click with no file, then
                            ' a confirmed attempt with the target.
                            Press(d, "Restore Database", "OK", said)
                            s.btnBackup.PerformClick()
                            s.txtRestoreFrom.Text = target
                            Press(d, "Restore Database", "Yes", said)
                            Press(d, "Restore Database", "OK", said)
                            s.btnBackup.PerformClick()
                          End Sub, d)
      End Using
      ' Six messages, three from each screen.
      Assert.Equal(6, said.Count)
      Assert.Contains("Record 1 of 1", shown)
      Assert.False(File.Exists(target))
    End Sub)
  End Sub

  <Fact>
  Public Sub NewDatabaseFillsFromTheSettingsRefusesAUsedAliasAndStopsAtSqlServer()
    KeepingSettings(Sub()
      Dim said As New List(Of String)
      Dim before = File.ReadAllText(ConnFile)
      Using d As New Dialogs, screen As New svr50050DatabaseNew
        InDialog(screen, Sub(s)
                           ' The database box starts at master.
                           Assert.Equal("master", s.cboDatabaseName.Text)
                           s.cboSQLServerInstanceName.Text = "127.0.0.1,1"
                           s.chkIntegratedSecurity.Checked = False
                           s.txtUserName.Text = "sa"
                           s.txtPassword.Text = "pw"
                           ' The alias is entered with spaces around it. It is copied unchanged
                           ' into the restore-as name, but said(0) reports "[Main] already
                           ' exists", so the alias is trimmed before it is compared with the saved
                           ' names.
                           s.txtAliasName.Text = " Main "
                           Assert.Equal(" Main ", s.txtRestoreAsDBName.Text)
                           s.txtSourceFile.Text = "DynaMod_SQL2008R2.zip"
                           s.txtDataFilePath.Text = Path.GetTempPath()
                           Press(d, "Connection Aliase Name", "OK", said)
                           s.btnSaveStep2Setting.PerformClick()
                           ' No answer is registered for this second save with a fresh alias.
                           s.txtAliasName.Text = "Branch"
                           s.btnSaveStep2Setting.PerformClick()
                           s.btnTestDatabaseConnection.PerformClick()
                           ' Port 1 refuses the connection, so the status label starts with the
                           ' failure text.
                           Assert.StartsWith("Failed to connect", s.lblConnectStatus2.Text)
                         End Sub, d)
        Assert.False(screen.IsNewDatabaseAdded)
      End Using
      Assert.Contains("[Main] already exists", said(0))
      ' An unchanged connections file shows that the Branch alias was not added as a definition.
      Assert.Equal(before, File.ReadAllText(ConnFile))
      ' After a refresh the instance reads as the server typed in step 2. The step 2 save
      ' therefore stored it somewhere other than the connections file; KeepingSettings restores
      ' both files afterwards.
      SmartServerEmbeddedDB.Instance.RefreshPropertyDatabaseConnectionDetail()
      Assert.Equal("127.0.0.1,1", SmartServerEmbeddedDB.Instance.DatabaseInstance)
    End Sub)
  End Sub

  ''' <summary>
  ''' Under the test runner the program folder is the runner's. Without a SmartIMSServer.dat there,
  ''' each port's rewrite fails and its copy is taken away again, so a later run with the file makes
  ''' those ports.
  ''' </summary>
  <Fact>
  Public Sub NewSocketRefusesAReversedRangeAndCopiesTheProgramFolderPerPort()
    Ui.Run(Sub()
      Dim said As New List(Of String)
      ' A GUID in "N" form (32 hex digits, no dashes) gives every run its own root, so folders
      ' left by an earlier run cannot collide.
      Dim root = Path.Combine(Path.GetTempPath(), "scr8-sockets-" & Guid.NewGuid().ToString("N"))
      Dim runnerDat = Path.Combine(Application.StartupPath, "SmartIMSServer.dat")
      Try
        Using d As New Dialogs, screen As New svr50060SocketNew
          InDialog(screen, Sub(s)
                             s.txtDataFilePath.Text = root
                             s.txtSocketFolderName.Text = "Socket"
                             ' From is set to 9102 and To to 9101, a reversed range whose refusal
                             ' becomes said(0).
                             s.txtPortNumberFrom.EditValue = 9102D
                             s.txtPortNumberTo.EditValue = 9101D
                             Press(d, "Create DynaMod Server Socket", "OK", said)
                             s.btnCreateSocket.PerformClick()
                             s.txtPortNumberTo.EditValue = 9103D
                             s.chkIsCreateShortcut.Checked = False
                             s.chkIsCreateStartup.Checked = False
                             ' An empty data path gives said(1).
                             s.txtDataFilePath.Text = ""
                             Press(d, "Create DynaMod Server Socket", "OK", said)
                             s.btnCreateSocket.PerformClick()
                             s.txtDataFilePath.Text = root
                             ' Yes confirms creation from 9102 to 9103. The confirmation text is
                             ' said(2).
                             Press(d, "Create DynaMod Server Socket", "Yes", said)
                             s.btnCreateSocket.PerformClick()
                             ' Without the runner's settings file every log line names
                             ' SmartIMSServer.dat, and the copy for the first port has been
                             ' removed again.
                             Assert.All(s.lbLog.Items.Cast(Of Object), Sub(line) Assert.Contains("SmartIMSServer.dat", line.ToString()))
                             Assert.False(Directory.Exists(Path.Combine(root, "Socket 9102")))
                             ' File.Copy throws if the target already exists. The Finally below
                             ' deletes the copy, so the next run starts without it.
                             File.Copy(DatFile, runnerDat)
                             Press(d, "Create DynaMod Server Socket", "Yes", said)
                             s.btnCreateSocket.PerformClick()
                             ' With the file in place, the run finishes with the completion status
                             ' and the button enabled again.
                             Assert.Equal("Process completed.", s.lblConnectStatus2.Text)
                             Assert.True(s.btnCreateSocket.Enabled)
                             ' The read-only path box's button opens the folder picker.
                             d.Answer(Function(f) f.Text = "Browse For Folder" AndAlso f.Visible, Sub(f) f.Close())
                             s.txtDataFilePath.PerformButtonClick(s.txtDataFilePath.Properties.Buttons(0))
                           End Sub, d)
        End Using
        Assert.Contains("cannot greater", said(0))
        Assert.Contains("from 9102 to 9103", said(2))
        ' Each port got its own folder holding a copy of the running executable. Its settings file
        ' has ServerPort in the AcServerApplication table rewritten to that port.
        For Each port In {9102, 9103}
          Assert.True(File.Exists(Path.Combine(root, "Socket " & port, Path.GetFileName(Application.ExecutablePath))))
          Dim ds As New DataSet
          ds.ReadXml(Path.Combine(root, "Socket " & port, "SmartIMSServer.dat"))
          Assert.Equal(port.ToString(), ds.Tables("AcServerApplication").Rows(0)("ServerPort").ToString())
        Next
      Finally
        ' The cleanup runs even after a failure, removing the copied settings file and the whole
        ' temp root.
        If File.Exists(runnerDat) Then File.Delete(runnerDat)
        If Directory.Exists(root) Then Directory.Delete(root, True)
      End Try
    End Sub)
  End Sub

  <Fact>
  Public Sub SessionListAndRestartScreensOpen()
    Ui.Run(Sub()
      ' Each screen is shown, checked to be visible, closed and disposed in turn. Nothing on them
      ' is driven; the check is that they open without throwing.
      For Each screen As Form In New Form() {New svr50020SessionManagement, New svr40010RestartServer}
        screen.Show()
        Assert.True(screen.Visible)
        screen.Close()
        screen.Dispose()
      Next
    End Sub)
  End Sub
End Class
