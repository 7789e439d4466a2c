Imports RemObjects.SDK
Imports RemObjects.DataAbstract.Server
Imports SmartIMS
Imports SmartIMS.SmartIMSLibrary

''' <summary>
''' The server started through its main window with its own copy of the connection settings: one
''' PostgreSQL definition on 127.0.0.1 (role and database smartims, made by .ci/run) whose tables
''' the schema commands read. The settings it changed are put back when the class is done.
''' </summary>
Public Class ServiceServer
  Implements IDisposable

  ''' <summary>
  ''' Both the server's single definition, written by the constructor, and Run use this string, so
  ''' test SQL and the server work on the same database. After login, GetConnectionString must
  ''' return exactly this text.
  ''' </summary>
  Public Const ConnectionString As String = "PostgreSQL.NET?Server=127.0.0.1;Database=smartims;UserID=smartims;Password=smartims"
  Public ReadOnly Url As String
  ''' <summary>
  ''' The connections file is the one beside the running program, which the server reads when it
  ''' starts.
  ''' </summary>
  Private ReadOnly FConnectionsFile As String = Path.Combine(My.Application.Info.DirectoryPath, "SmartIMS.daConnections")
  Private ReadOnly FSavedConnections As String
  Private ReadOnly FSavedPort As String
  Private FForm As svr00000

  Public Sub New()
    ' Each time the fixture is built, the four tables are dropped and refilled with fixed rows.
    ' ANN and BOB may fail 3 logins and CAT 1. In C1, ANN approves a request from BOB; in S1, BOB
    ' approves a request from ANN. The tests rely on these rows.
    Run("DROP TABLE IF EXISTS AcUser, AcUserBarred, AcCusApproval, AcSupApproval;" &
        "CREATE TABLE AcUser (AcUserID varchar(40) PRIMARY KEY, PwdLogin varchar(100), PwdStatus varchar(20), NoOfFails int, FailsAllowed int, FailDate timestamp);" &
        "CREATE TABLE AcUserBarred (AcUserBarredID varchar(40), AcUserID varchar(40), BarredDate timestamp, BarredReason varchar(200), CreateBy varchar(40), CreateDate timestamp, EditBy varchar(40), EditDate timestamp, Stamp int);" &
        "CREATE TABLE AcCusApproval (AcCusApprovalID varchar(40), ApproverID varchar(40), RequestorID varchar(40));" &
        "CREATE TABLE AcSupApproval (AcSupApprovalID varchar(40), ApproverID varchar(40), RequestorID varchar(40));" &
        "INSERT INTO AcUser VALUES ('ANN', 'pw', 'ACTIVE', 0, 3, NULL), ('BOB', 'pw', 'ACTIVE', 0, 3, NULL), ('CAT', 'pw', 'ACTIVE', 0, 1, NULL);" &
        "INSERT INTO AcCusApproval VALUES ('C1', 'ANN', 'BOB'); INSERT INTO AcSupApproval VALUES ('S1', 'BOB', 'ANN')")
    ' The file and the port are saved before they are overwritten, so Dispose can put both back.
    FSavedConnections = File.ReadAllText(FConnectionsFile)
    FSavedPort = SmartServerEmbeddedDB.Instance.ServerPort
    ' The file is replaced with one default definition named PG, which is why GetConnectionNames
    ' must return only PG.
    File.WriteAllText(FConnectionsFile, "<?xml version=""1.0"" encoding=""utf-8""?><Connections><Definitions><Definition><Name>PG</Name>" &
                      "<ConnectionString>" & ConnectionString & "</ConnectionString><Default>True</Default><Description /><ConnectionType>PostgreSQL</ConnectionType></Definition></Definitions></Connections>")
    Dim intPort = ServerStartTests.FreePort()
    SmartServerEmbeddedDB.Instance.UpdatePort(intPort.ToString)
    ' The URL targets the binary message endpoint on the free port chosen above.
    Url = "http://127.0.0.1:" & intPort & "/bin"
    ' The window is built and shown on the forms thread. DoEvents then lets the server start
    ' before the first test connects.
    Ui.Run(Sub()
             FForm = New svr00000
             FForm.Show()
             Application.DoEvents()
           End Sub)
  End Sub

  ''' <summary>Runs SQL on the test database; returns the first value of a query.</summary>
  Public Shared Function Run(ByVal strSQL As String) As Object
    ' Each call opens its own connection, named Setup, and disposes it. ExecuteScalar returns the
    ' first column of the first row; for statements that return no rows, callers ignore the
    ' result.
    Using objConnection = ConnectionManager.OpenConnection("Setup", ConnectionString)
      Using objCommand = objConnection.NewCommand(strSQL, CommandType.Text)
        Return objCommand.ExecuteScalar()
      End Using
    End Using
  End Function

  Public Sub Dispose() Implements IDisposable.Dispose
    ' The server is stopped on the forms thread first, then the connections file and port are put
    ' back.
    Ui.Run(Sub() ServerStartTests.StopServer(FForm))
    File.WriteAllText(FConnectionsFile, FSavedConnections)
    SmartServerEmbeddedDB.Instance.UpdatePort(FSavedPort)
  End Sub
End Class

''' <summary>A client: one message (its client id is the session), the channel, the proxies and the events it fetched.</summary>
Public Class Client
  Implements ISmartIMSApprovalEvents, ISmartIMSApprovalRespondEvents, IHTTPChatEvents

  ''' <summary>
  ''' All three proxies share this message. Its ClientID travels with every request, so a login
  ''' through Login opens the session that Service and Chat calls use. LoggedIn asserts that the
  ''' session ID equals this ClientID.
  ''' </summary>
  Public ReadOnly Message As New BinMessage()
  Public ReadOnly Channel As ClientChannel
  Public ReadOnly Login As LoginProxy
  Public ReadOnly Chat As ChatProxy
  Public ReadOnly Service As ISmartIMSService
  Public ReadOnly Events As New List(Of String)
  Private ReadOnly FReceiver As EventReceiver

  Public Sub New(ByVal strUrl As String)
    ' The channel type is chosen from the URL's scheme.
    Channel = ClientChannel.ChannelMatchingTargetUri(New Uri(strUrl))
    Login = New LoginProxy(Message, Channel)
    Chat = New ChatProxy(Message, Channel)
    Service = CoSmartIMSService.Create(Message, Channel)
    ' The receiver fetches events through the same channel and message. Registering all three
    ' event interfaces makes this object the handler for each.
    FReceiver = New EventReceiver(Channel, Message)
    For Each objSink In {GetType(ISmartIMSApprovalEvents), GetType(ISmartIMSApprovalRespondEvents), GetType(IHTTPChatEvents)}
      FReceiver.RegisterEventHandler(Me, objSink)
    Next
  End Sub

  ''' <summary>Fetches the waiting events and returns all received so far.</summary>
  Public Function Received() As String
    ' ProcessEvents fetches the waiting events, and each handler appends to Events. The returned
    ' text joins everything received since the client was made, not only the new events.
    FReceiver.ProcessEvents()
    Return String.Join(";", Events)
  End Function

  ''' <summary>
  ''' Each handler records a prefix and its arguments in arrival order. These strings are what the
  ''' tests compare.
  ''' </summary>
  Public Sub OnRequestApproval(a As String, b As String) Implements ISmartIMSApprovalEvents.OnRequestApproval
    Events.Add("Request " & a & " " & b)
  End Sub
  Public Sub OnRequestApprovalForSupplierCreditLimit(a As String, b As String) Implements ISmartIMSApprovalEvents.OnRequestApprovalForSupplierCreditLimit
    Events.Add("SupRequest " & a & " " & b)
  End Sub
  Public Sub OnRespondApproval(a As String, b As String) Implements ISmartIMSApprovalRespondEvents.OnRespondApproval
    Events.Add("Respond " & a & " " & b)
  End Sub
  Public Sub OnRespondApprovalForSupplierCreditLimit(a As String, b As String) Implements ISmartIMSApprovalRespondEvents.OnRespondApprovalForSupplierCreditLimit
    Events.Add("SupRespond " & a & " " & b)
  End Sub
  Public Sub OnLogin(a As TUserInfo) Implements IHTTPChatEvents.OnLogin
    Events.Add("ChatLogin " & a.UserID)
  End Sub
  Public Sub OnLogout(a As String) Implements IHTTPChatEvents.OnLogout
    Events.Add("ChatLogout " & a)
  End Sub
  Public Sub OnSendMessage(a As String, b As String, c As Boolean) Implements IHTTPChatEvents.OnSendMessage
    ' The Boolean argument is written as True or False.
    Events.Add("ChatMessage " & a & " " & b & " " & c)
  End Sub
End Class

''' <summary>Client side of the services the repository has no proxy for: one request, its reply.</summary>
Public MustInherit Class TestProxy
  Inherits Proxy

  Protected Sub New(ByVal objMessage As IMessage, ByVal objChannel As IClientChannel, ByVal strService As String)
    MyBase.New(objMessage, objChannel, strService)
  End Sub

  Protected Function Send(ByVal strMethod As String, ParamArray arrArgs As Object()) As IMessage
    ' The base Proxy supplies the message to fill.
    Dim objMessage = ___GetMessage()
    ' The request names the library, the service given to the constructor and the method.
    objMessage.InitializeRequestMessage(ClientChannel, "SmartIMSLibrary", ActiveInterfaceName, strMethod)
    ' Arguments must come in name and value pairs, and both are written as wide strings. For
    ' example, Send("Login", "aUserID", x) writes one parameter.
    For i = 0 To arrArgs.Length - 1 Step 2
      objMessage.WriteWideString(CStr(arrArgs(i)), CStr(arrArgs(i + 1)))
    Next
    objMessage.FinalizeMessage()
    ' Dispatch sends the request. The same message is returned so that callers can read the reply
    ' parameters from it.
    ClientChannel.Dispatch(objMessage)
    Return objMessage
  End Function
End Class

Public Class LoginProxy
  Inherits TestProxy

  Public Sub New(ByVal objMessage As IMessage, ByVal objChannel As IClientChannel)
    MyBase.New(objMessage, objChannel, "SmartMultiDBLoginService")
  End Sub

  Public Function Login(ByVal strUser As String, ByVal strPassword As String, ByVal strConnection As String, ByRef objInfo As UserInfo) As Boolean
    Dim objReply = Send("Login", "aUserID", strUser, "aPassword", strPassword, "aConnectionName", strConnection)
    ' The out parameter aUserInfo is read before Result.
    objInfo = CType(objReply.Read("aUserInfo", GetType(UserInfo), StreamingFormat.Default), UserInfo)
    Return objReply.ReadBoolean("Result")
  End Function

  Public Sub Logout()
    Send("Logout")
  End Sub

  Public Function GetConnectionNames() As String()
    Return CType(Send("GetConnectionNames").Read("Result", GetType(String()), StreamingFormat.Default), String())
  End Function

  Public Function GetDefaultConnectionName() As String
    Return Send("GetDefaultConnectionName").ReadUtf8String("Result")
  End Function

  Public Function GetConnectionString(ByVal strName As String) As String
    Return Send("GetConnectionString", "aConnectionName", strName).ReadAnsiString("Result")
  End Function
End Class

Public Class ChatProxy
  Inherits TestProxy

  Public Sub New(ByVal objMessage As IMessage, ByVal objChannel As IClientChannel)
    MyBase.New(objMessage, objChannel, "SmartIMSChatService")
  End Sub

  Public Function Login(ByVal strUser As String) As String
    Return Send("Login", "aUserID", strUser).ReadWideString("Result")
  End Function

  Public Sub Logout()
    Send("Logout")
  End Sub

  Public Sub SendMessage(ByVal strText As String, ByVal strDestination As String)
    Send("SendMessage", "aMessageText", strText, "aDestination", strDestination)
  End Sub

  Public Function GetLoggedUsers() As TUserInfo()
    Return CType(Send("GetLoggedUsers").Read("Result", GetType(TUserInfo()), StreamingFormat.Default), TUserInfo())
  End Function
End Class

''' <summary>Clients call the three services through the proxies over loopback.</summary>
Public Class ServiceTests
  Implements IClassFixture(Of ServiceServer)

  Private ReadOnly FServer As ServiceServer

  ''' <summary>
  ''' rmdir from libc removes only an empty directory, and it takes the name exactly as given.
  ''' </summary>
  <Runtime.InteropServices.DllImport("libc")>
  Private Shared Function rmdir(ByVal strPath As String) As Integer
  End Function

  Public Sub New(ByVal objServer As ServiceServer)
    FServer = objServer
  End Sub

  ''' <summary>
  ''' Every session opened here uses the password from the seeded rows and the PG definition.
  ''' </summary>
  Private Function LoggedIn(ByVal strUser As String) As Client
    Dim objClient As New Client(FServer.Url)
    Dim objInfo As UserInfo = Nothing
    Assert.True(objClient.Login.Login(strUser, "pw", "PG", objInfo))
    Assert.Equal(objClient.Message.ClientID.ToString, objInfo.SessionID)
    Return objClient
  End Function

  <Fact>
  Public Sub LoginChecksTheUserCountsFailuresBarsAtTheLimitAndOpensTheSession()
    Dim objClient As New Client(FServer.Url)
    Assert.Equal({"PG"}, objClient.Login.GetConnectionNames())
    Assert.Equal("PG", objClient.Login.GetDefaultConnectionName())
    ' Before any login, the connection string comes back empty. After ANN logs in, the full string
    ' is returned.
    Assert.Equal("", objClient.Login.GetConnectionString("PG"))
    ' Without a session the service call is refused, with a message that the session could not be
    ' found.
    Assert.Contains("could not be found", Assert.Throws(Of ServerException)(Function() objClient.Service.GetSystemVersion()).Message)

    Dim objInfo As UserInfo = Nothing
    Assert.False(objClient.Login.Login("ANN", "wrong", "PG", objInfo))
    ' One wrong password raises ANN's failure count from 0 to 1, below the limit of 3.
    Assert.Equal(1, CInt(ServiceServer.Run("SELECT NoOfFails FROM AcUser WHERE AcUserID = 'ANN'")))
    Assert.Throws(Of ServerException)(Function() objClient.Service.GetSystemVersion())

    ' CAT's limit is 1, so one failure sets the status to BARRED and writes one barred row. After
    ' that, even the right password is refused.
    Assert.False(objClient.Login.Login("CAT", "wrong", "PG", objInfo))
    Assert.Equal("BARRED", ServiceServer.Run("SELECT PwdStatus FROM AcUser WHERE AcUserID = 'CAT'"))
    Assert.Equal(1L, ServiceServer.Run("SELECT COUNT(*) FROM AcUserBarred WHERE AcUserID = 'CAT'"))
    Assert.False(objClient.Login.Login("CAT", "pw", "PG", objInfo))

    Assert.True(objClient.Login.Login("ANN", "pw", "PG", objInfo))
    Assert.Equal("ANN", objInfo.UserID)
    Assert.Equal(ServiceServer.ConnectionString, objClient.Login.GetConnectionString("PG"))
    Assert.Equal("2026.2 Build 0007", objClient.Service.GetSystemVersion())
    ' The session list text holds the user ID followed by three bars.
    Assert.Contains("ANN|||", objClient.Service.GetSessionUserStringList())
    Assert.Contains(objClient.Service.GetSessionUserList(), Function(u) u.UserID = "ANN" AndAlso u.SessionID = objInfo.SessionID)
    objClient.Login.Logout()
    ' After logout the session is gone, and service calls are refused again.
    Assert.Throws(Of ServerException)(Function() objClient.Service.GetSystemVersion())
  End Sub

  <Fact>
  Public Sub LicenceQueriesAnswerWhatTheServerLoaded()
    Dim objService = LoggedIn("BOB").Service
    Dim objLicence = SmartLicenseInfo.Instance
    ' The server runs in this process, so each licence answer is compared with the in-process
    ' licence singleton.
    Assert.False(objService.CheckProductIsActivate())
    Assert.Equal(CInt(objLicence.ProductIsActivate), objService.CheckLicense())
    Assert.Equal(objLicence.ProductLicenseType, objService.CheckProductLicenseType())
    Assert.Equal(objLicence.DynaMod_STD_Full_UserCount, objService.CheckLicenseSTDFullUserCount())
    Assert.Equal(objLicence.CoverIsSubscribe, objService.CheckCoverIsSubscribe())
    Assert.Equal(objLicence.ServiceProviderName, objService.CheckServiceProviderName())
    Assert.Equal(objLicence.DynaMod_MarketPlace_ExpiryDate, objService.CheckDynaMod_MarketPlace_ExpiryDate())
    Assert.False(objService.GetDynamodLicenseInfo().ProductIsActive)
    Assert.StartsWith("<DynaModLicenseFull Ver=""1""><F N=""ProductLiteKey""", objService.GetDynamodLicenseInfoFull())
    Assert.Equal(objLicence.CompanyInfoList?.OuterXml, objService.CheckCompanyInfo()?.OuterXml)
    ' The server date must be within one minute of the local time.
    Assert.InRange(objService.GetServerDate(), Now.AddMinutes(-1), Now.AddMinutes(1))
  End Sub

  <Fact>
  Public Sub CustomSqlRunsOnTheSessionsConnection()
    Dim objService = LoggedIn("BOB").Service
    ' The script is split into batches on GO lines, and success returns an empty string. The
    ' temporary table made in the first batch is visible in the second, so both batches run on one
    ' connection.
    Assert.Equal("", objService.CustomSQLExecuteScript("CREATE TEMP TABLE t (n int)" & vbLf & "GO" & vbLf & "INSERT INTO t VALUES (1), (2)"))
    ' A failure is reported with its batch number and the batch count.
    Assert.StartsWith("Batch 1 of 1: ", objService.CustomSQLExecuteScript("SELECT * FROM NoSuchTable"))
    ' CustomSQLExecuteCommand returns the number of changed rows, here BOB's single row.
    Assert.Equal(1, objService.CustomSQLExecuteCommand("UPDATE AcUser SET FailsAllowed = 5 WHERE AcUserID = 'BOB'"))
    Dim objStreamer As New RemObjects.DataAbstract.Bin2DataStreamer()
    objStreamer.InitializeStreamer(objService.CustomSQLGetData("SELECT AcUserID, FailsAllowed FROM AcUser ORDER BY AcUserID", True, -1), RemObjects.DataAbstract.StreamerInitialization.Read)
    Dim objTable = objStreamer.ReadDataTable()
    Assert.Equal({"ANN", "BOB", "CAT"}, objTable.Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))))
    ' Ordered by ID, row 1 is BOB, whose limit the update set to 5.
    Assert.Equal(5, CInt(objTable.Rows(1)(1)))
  End Sub

  <Fact>
  Public Sub DataSyncFilesAreListedDownloadedAndRemovedInsideTheirFolder()
    Dim objService = LoggedIn("BOB").Service
    Dim strFolder = Path.Combine(My.Application.Info.DirectoryPath, "DataSync")
    ' The DataSync folder beside the program is removed first, so the list starts empty.
    If Directory.Exists(strFolder) Then Directory.Delete(strFolder, True)
    Assert.Empty(objService.GetFileList())
    Directory.CreateDirectory(strFolder)
    File.WriteAllText(Path.Combine(strFolder, "sync.txt"), "abcdefgh")
    Try
      Assert.Contains(objService.GetFileList(), Function(f) f.FileName = "sync.txt" AndAlso f.Size = 8 AndAlso f.TypeName = ".txt")
      Assert.Equal("abcdefgh", Text.Encoding.ASCII.GetString(objService.DownloadFile("sync.txt").ToArray()))
      ' Of the 8 bytes, def is the fourth to sixth: the second run of three.
      Assert.Equal("def", Text.Encoding.ASCII.GetString(objService.DownloadFilePart("sync.txt", 2, 3).ToArray()))
      ' A relative path that climbs out of the folder is refused with a message containing
      ' "denied".
      Assert.Contains("denied", Assert.Throws(Of ServerException)(Function() objService.DownloadFile("..\SmartIMS.daConnections")).Message)
      objService.RemoveFile("sync.txt")
      Assert.False(File.Exists(Path.Combine(strFolder, "sync.txt")))
    Finally
      Directory.Delete(strFolder, True)
    End Try
  End Sub

  <Fact>
  Public Sub ApprovalEventsReachTheSessionsOfTheUsersTheyName()
    ' ANN and BOB have service sessions; cat is logged in to chat only.
    Dim objAnn = LoggedIn("ANN")
    Dim objBob = LoggedIn("BOB")
    Dim objCat As New Client(FServer.Url)
    objCat.Chat.Login("cat")
    objBob.Service.SendRequestForApproval("C1")
    objBob.Service.SendRespondForApproval("C1")
    objAnn.Service.SendRequestForApprovalForSupplierCreditLimit("S1")
    objAnn.Service.SendRespondForApprovalForSupplierCreditLimit("S1")
    ' The C1 request reaches ANN, its approver, and the C1 response reaches BOB, its requester.
    ' S1's roles are reversed, so BOB gets its request and ANN its response.
    Assert.Equal("Request C1 ANN;Respond S1 ANN", objAnn.Received())
    Assert.Equal("Respond C1 BOB;Request S1 BOB", objBob.Received())
    ' The fixture server is shared by every test in the class, so each session is closed.
    objAnn.Login.Logout()
    objBob.Login.Logout()
    objCat.Chat.Logout()
  End Sub

  <Fact>
  Public Sub ChatLoginListsTheUserAndMessagesReachAllOrOneUser()
    Dim objAnn As New Client(FServer.Url)
    Dim objBob As New Client(FServer.Url)
    ' The chat login returns the client's ID in braces.
    Assert.Equal("{" & objAnn.Message.ClientID.ToString & "}", objAnn.Chat.Login("ann"))
    objBob.Chat.Login("bob")
    ' BOB differs from the logged-in bob only in case and is still refused, so chat names are
    ' compared without case.
    Assert.Contains("already logged in", Assert.Throws(Of ServerException)(Function() objBob.Chat.Login("BOB")).Message)
    Assert.Equal({"ann", "bob"}, objAnn.Chat.GetLoggedUsers().Select(Function(u) u.UserID & u.SessionID).OrderBy(Function(s) s))
    Dim objCat As New Client(FServer.Url)
    objCat.Chat.Login("cat")
    ' A message with a named destination reaches only that user and comes with True. A blank
    ' destination reaches every chat user and comes with False. The sender is shown as BOB.
    objBob.Chat.SendMessage("hello", "ann")
    objBob.Chat.SendMessage("all", "")
    objBob.Chat.Logout()
    Assert.Equal("ChatLogin ann;ChatLogin bob;ChatLogin cat;ChatMessage BOB hello True;ChatMessage BOB all False;ChatLogout BOB", objAnn.Received())
    ' Cat receives only events from its own login onwards.
    Assert.Equal("ChatLogin cat;ChatMessage BOB all False;ChatLogout BOB", objCat.Received())
    objCat.Chat.Logout()
    objAnn.Chat.Logout()
    ' Once all three users have logged out, the chat user list is empty.
    Assert.Empty(objAnn.Chat.GetLoggedUsers())
  End Sub

  <Fact>
  Public Sub SqlServerJobsRunUpToTheirConnectionAndAnswerTheirOwnError()
    Dim objService = LoggedIn("BOB").Service
    ' The SQL Server string points at port 1 with a two-second connect timeout, so every job fails
    ' quickly at its connection.
    Dim strSqlServer = "Server=127.0.0.1,1;Database=DynaMod;User ID=sa;Password=x;Connect Timeout=2"
    ' A fresh folder under the temp path holds whatever the jobs create.
    Dim strFolder = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString)).FullName
    Dim strCurrent = Environment.CurrentDirectory
    Environment.CurrentDirectory = strFolder ' the backup folder is a Windows path, made relative here
    Try
      ' Each job answers the connection failure in its own way: some throw a ServerException, some
      ' return error text, and others return False.
      Assert.Throws(Of ServerException)(Function() objService.CustomSQLGetXML("SELECT 1", strSqlServer))
      Assert.NotEmpty(objService.CustomSQLGetXMLString("SELECT 1", strSqlServer))
      Assert.NotEmpty(objService.CustomSQLClientCommand("SELECT 1", strSqlServer))
      Assert.False(objService.CompressDataToRecord("SELECT 1", "f", "s", strSqlServer))
      Assert.Throws(Of ServerException)(Function() objService.CompressDataToFile("SELECT 1", "f", strSqlServer))
      Assert.Throws(Of ServerException)(Function() objService.CustomSQLGetDataset("SELECT 1"))
      Assert.False(objService.DoEInvoiceGet_IsRecordExists("Cash Sales", "1"))
      Dim strFile As String = Nothing, strError As String = Nothing
      ' A backup of the PG definition fails and fills the error text. Progress reads 0, and the
      ' backup directory exists under the current folder.
      Assert.False(objService.BackupDatabase("PG", strFile, strError))
      Assert.NotEmpty(strError)
      Assert.Equal(0, objService.DatabaseBackupProgress())
      Assert.True(Directory.Exists(objService.DatabaseBackupDirectory()))
    Finally
      Environment.CurrentDirectory = strCurrent
      rmdir(Path.Combine(strFolder, "C:\EldeNix\DynaMod Database Backup")) ' Mono takes \ in a .NET path for a separator
      ' Directory.Delete with recursion removes the temp folder and anything left inside it.
      Directory.Delete(strFolder, True)
    End Try
  End Sub

End Class
