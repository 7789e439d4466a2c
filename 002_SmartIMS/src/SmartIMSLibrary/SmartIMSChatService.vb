Option Strict On
Option Explicit On

Imports RemObjects.SDK
Imports RemObjects.SDK.Server

Imports Microsoft.VisualBasic

Namespace SmartIMSLibrary
''' <summary>
''' Registers the class with the RemObjects SDK as SmartIMSChatService, with the invoker and
''' activator classes dispatching remote calls to it.
''' </summary>
<RemObjects.SDK.Server.ClassFactories.StandardClassFactoryAttribute(), RemObjects.SDK.Server.ServiceAttribute(Name:="SmartIMSChatService", InvokerClass:=GetType(SmartIMSChatService_Invoker), ActivatorClass:=GetType(SmartIMSChatService_Activator))>
Public Class SmartIMSChatService
    Inherits Service
    Implements ISmartIMSChatService

    Private components As System.ComponentModel.Container = Nothing

    Public Sub New()
        MyBase.New
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        '
        'SmartIMSChatService
        '
    End Sub

    ''' <summary>
    ''' Disposes the designer container only when aDisposing is True, then always lets the base
    ''' Service clean up.
    ''' </summary>
    Protected Overrides Sub Dispose(aDisposing As Boolean)
        If aDisposing Then
            If (components IsNot Nothing) Then
                components.Dispose()
            End If
        End If
        Call MyBase.Dispose(aDisposing)
    End Sub

    ''' <summary>
    ''' Shared by every instance and session: maps the upper-cased user ID to that user's TUserInfo,
    ''' whose SessionID is used to target private messages; Login, Logout and GetLoggedUsers lock on
    ''' it.
    ''' </summary>
    Shared m_UsersList As New Dictionary(Of String, TUserInfo)

#Region " Persistent variables "
    ''' <summary>
    ''' Proxy whose calls are delivered as events to the client sessions subscribed to
    ''' IHTTPChatEvents.
    ''' </summary>
    Private ReadOnly Property ChatEvents() As IHTTPChatEvents
        Get
            Dim aEventSink As IEventSink = GetEventSink(GetType(IHTTPChatEvents))
            Return CType(aEventSink, IHTTPChatEvents)
        End Get
    End Property
    Private ReadOnly Property ChatServerEvents() As IHTTPChatServerEvents
        Get
            Dim aEventSink As IEventSink = GetEventSink(GetType(IHTTPChatServerEvents))
            Return CType(aEventSink, IHTTPChatServerEvents)
        End Get
    End Property
    ''' <summary>
    ''' Kept in the session so it persists between calls from the same client; Login stores the
    ''' upper-cased ID here, which Logout and SendMessage then use.
    ''' </summary>
    Private Property UserID() As String
        Get
            Return Me.Session("ChatBoxUserID").ToString
        End Get
        Set(Value As String)
            Me.Session("ChatBoxUserID") = Value
        End Set
    End Property
#End Region


    Public Overridable Function Login(aUserID As String) As String Implements ISmartIMSChatService.Login
        'check if user already logged in
        Dim aUserIDIndex As String = aUserID.ToUpper

        'store user UserID/Session in session variables
        Dim aUserInfo As New TUserInfo
        aUserInfo.UserID = aUserID
        aUserInfo.SessionID = Me.SessionID.ToString
        Dim aSessionStr As String = "{" & aUserInfo.SessionID & "}"

        ' The check and the add share one lock so concurrent logins as "bob" and "BOB" cannot both
        ' succeed; a duplicate throws before any subscription or broadcast happens.
        SyncLock m_UsersList
            If m_UsersList.ContainsKey(aUserIDIndex) Then
                Throw New Exception($"User {aUserID} already logged in!")
            End If
            m_UsersList.Add(aUserIDIndex, aUserInfo)
            Me.UserID = aUserIDIndex
        End SyncLock

        'Subscribe to Client Events (Receiving broadcasted messages from the server)
        Me.SubscribeClientEventSink(GetType(IHTTPChatEvents))
        Me.SubscribeClientEventSink(GetType(IHTTPChatServerEvents))

        'brodcast that new user logged in
        Me.ChatEvents.OnLogin(PublicUserInfo(aUserInfo))

        'Return the SessionID
        Return aSessionStr
    End Function

    ''' <summary>
    ''' Announces the logout first and destroys the session last, since the UserID property reads
    ''' from the session.
    ''' </summary>
    Public Overridable Sub Logout() Implements ISmartIMSChatService.Logout
        'brodcast the user is logging out
        Me.ChatEvents.OnLogout(Me.UserID)

        SyncLock m_UsersList
            m_UsersList.Remove(Me.UserID)
        End SyncLock

        'unsubscribe from events
        Me.UnsubscribeClientEventSink(GetType(IHTTPChatEvents))
        Me.UnsubscribeClientEventSink(GetType(IHTTPChatServerEvents))

        'destroy the session variable
        Me.DestroySession()
    End Sub

    Public Overridable Sub SendMessage(aMessageText As String, aDestination As String) Implements ISmartIMSChatService.SendMessage
        ' A null or empty destination broadcasts with the private flag False; otherwise the
        ' upper-cased name is looked up in m_UsersList and only that session's sink receives the
        ' message, flagged True.
        If String.IsNullOrEmpty(aDestination) Then
            'broadcast the message to every chat user
            Me.ChatEvents.OnSendMessage(Me.UserID, aMessageText, False)
        Else
            'send the message to the destination user's session only
            Dim aEventSink As IEventSink = GetEventSink(GetType(IHTTPChatEvents), New Guid(m_UsersList(aDestination.ToUpper).SessionID))
            CType(aEventSink, IHTTPChatEvents).OnSendMessage(Me.UserID, aMessageText, True)
        End If
    End Sub

    Public Overridable Function GetLoggedUsers() As TUserInfo() Implements ISmartIMSChatService.GetLoggedUsers
        SyncLock m_UsersList
            ' The upper bound is Count - 1, so 3 users give indices 0..2 and an empty list gives a
            ' zero-length array.
            Dim aUserInfo(m_UsersList.Values.Count - 1) As TUserInfo
            Dim aIndex As Integer = 0
            For Each aEntry As TUserInfo In m_UsersList.Values
                aUserInfo(aIndex) = PublicUserInfo(aEntry)
                aIndex += 1
            Next
            Return aUserInfo
        End SyncLock
    End Function

    ''' <summary>
    ''' Copies only the UserID and blanks SessionID, so login broadcasts and user lists never reveal
    ''' another client's session.
    ''' </summary>
    Private Shared Function PublicUserInfo(aSource As TUserInfo) As TUserInfo
        Dim aResult As New TUserInfo
        aResult.UserID = aSource.UserID
        aResult.SessionID = String.Empty
        Return aResult
    End Function
End Class
End Namespace
