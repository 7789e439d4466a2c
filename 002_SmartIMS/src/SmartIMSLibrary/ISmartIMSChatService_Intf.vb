Imports RemObjects.SDK 
Namespace SmartIMSLibrary 
    #Region " Service contract "
  ''' <summary>
  ''' Asynchronous counterpart of ISmartIMSChatService: each operation comes as a Begin/End pair on
  ''' the IAsyncResult pattern plus a Task-returning variant.
  ''' </summary>
  Public Interface ISmartIMSChatService_Async
  Inherits RemObjects.SDK.IROService_Async

    #Region "Login method"

  ''' <summary>
  ''' The IAsyncResult returned here must be passed to EndLogin to obtain the string result; the
  ''' callback and user data follow the standard Begin/End pattern.
  ''' </summary>
  Function [BeginLogin](ByVal aUserID As System.String, ByVal ___Callback As AsyncCallback, ByVal ___UserData As Object) As IAsyncResult 
  Function [EndLogin](ByVal ___AsyncResult As IAsyncResult) As System.String 
  ''' <summary>
  ''' Task form of the same Login call, completing with the string EndLogin would return.
  ''' </summary>
  Function [LoginAsync](ByVal aUserID As System.String) As Task(Of System.String)

    #End Region  'Login method

    #Region "Logout method"

  ''' <summary>
  ''' Logout takes no arguments and returns nothing; EndLogout only completes the call.
  ''' </summary>
  Function [BeginLogout](ByVal ___Callback As AsyncCallback, ByVal ___UserData As Object) As IAsyncResult 
  Sub [EndLogout](ByVal ___AsyncResult As IAsyncResult) 
  Function [LogoutAsync]() As Task

    #End Region  'Logout method

    #Region "SendMessage method"

  ''' <summary>
  ''' Message text comes first, destination second, in all three SendMessage forms.
  ''' </summary>
  Function [BeginSendMessage](ByVal aMessageText As System.String, ByVal aDestination As System.String, ByVal ___Callback As AsyncCallback, ByVal ___UserData As Object) As IAsyncResult 
  Sub [EndSendMessage](ByVal ___AsyncResult As IAsyncResult) 
  Function [SendMessageAsync](ByVal aMessageText As System.String, ByVal aDestination As System.String) As Task

    #End Region  'SendMessage method

    #Region "GetLoggedUsers method"

  Function [BeginGetLoggedUsers](ByVal ___Callback As AsyncCallback, ByVal ___UserData As Object) As IAsyncResult 
  ''' <summary>
  ''' Completes the call and returns the logged-in users as an array of TUserInfo.
  ''' </summary>
  Function [EndGetLoggedUsers](ByVal ___AsyncResult As IAsyncResult) As TUserInfo() 
  Function [GetLoggedUsersAsync]() As Task(Of TUserInfo())

    #End Region  'GetLoggedUsers method
  End Interface

  ''' <summary>
  ''' Synchronous contract; each method matches one Begin/End/Async trio of the asynchronous
  ''' interface.
  ''' </summary>
  Public Interface ISmartIMSChatService 
  Inherits RemObjects.SDK.IROService

    #Region "Login method"

  ''' <summary>
  ''' Takes a user ID and returns a string.
  ''' </summary>
  Function [Login](ByVal aUserID As System.String) As System.String 

    #End Region  'Login method

    #Region "Logout method"

  Sub [Logout]() 

    #End Region  'Logout method

    #Region "SendMessage method"

  ''' <summary>
  ''' Sends the given text to the given destination; nothing is returned.
  ''' </summary>
  Sub [SendMessage](ByVal aMessageText As System.String, ByVal aDestination As System.String) 

    #End Region  'SendMessage method

    #Region "GetLoggedUsers method"

  Function [GetLoggedUsers]() As TUserInfo() 

    #End Region  'GetLoggedUsers method
    End Interface

    #End Region  'Service contract

End Namespace 
