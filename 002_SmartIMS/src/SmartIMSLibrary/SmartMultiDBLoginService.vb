Option Explicit On
Option Strict On

Imports RemObjects.DataAbstract.Server
Imports RemObjects.SDK.Server

Namespace SmartIMSLibrary
''' <summary>
''' Published as SmartMultiDBLoginService, with its own invoker and activator classes, and created
''' through the standard class factory.
''' </summary>
<RemObjects.SDK.Server.ClassFactories.StandardClassFactory()> _
<Service(Name:="SmartMultiDBLoginService", InvokerClass:=GetType(SmartMultiDBLoginService_Invoker), ActivatorClass:=GetType(SmartMultiDBLoginService_Activator))> _
Public Class SmartMultiDBLoginService
    Inherits MultiDbLoginServiceV5
    Implements ISmartMultiDBLoginService

#Region " Component Designer generated code "

    'Required by the Component Designer
    Private components As System.ComponentModel.Container = Nothing
#End Region

    ''' <summary>
    ''' Passes Nothing for both the session manager and the event sink manager to the base
    ''' constructor.
    ''' </summary>
    Public Sub New()
        Me.New(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' After base construction, InitializeComponent turns on every data access option and names
    ''' SmartIMSService as the service schema whose commands ExecuteLogin runs.
    ''' </summary>
    Public Sub New(ByVal sessionManager As RemObjects.SDK.Server.ISessionManager, ByVal eventManager As RemObjects.SDK.Server.IEventSinkManager)
        MyBase.New(sessionManager, eventManager)

        'This call is required by the Component Designer.
        InitializeComponent()

    End Sub
    Private Sub InitializeComponent()
        '
        'SmartMultiDBLoginService
        '
        Me.AllowDataAccess = True
        Me.AllowDynamicSelect = True
        Me.AllowDynamicWhere = True
        Me.AllowExecuteCommands = True
        Me.AllowExecuteSQL = True
        Me.AllowHttpSchemaAccess = True
        Me.AllowSchemaAccess = True
        Me.AllowUpdates = True
        Me.ServiceSchemaName = "SmartIMSService"
        Me.RollbackUpdatesOnError = True

    End Sub

    ''' <summary>
    ''' Disposes the designer container only when disposing is True; the base Dispose runs in either
    ''' case.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (Me.components Is Nothing) Then
                Me.components.Dispose()
            End If
        End If

        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Returns an empty string unless the name matches a connection definition and the caller's
    ''' existing session holds a UserID, which only a successful ExecuteLogin stores.
    ''' </summary>
    Public Overridable Function GetConnectionString(ByVal aConnectionName As String) As String Implements ISmartMultiDBLoginService.GetConnectionString
        Dim lResult As String = String.Empty
        Dim lConnection As ConnectionDefinition = Engine.ConnectionManager.ConnectionDefinitions.FindItem(aConnectionName)
        ' The False argument asks for an existing session only; a destroyed session yields Nothing
        ' here.
        Dim lSession As RemObjects.SDK.Server.ISession = SessionManager.GetExistingSession(SessionID, False)
        If lConnection IsNot Nothing AndAlso lSession IsNot Nothing AndAlso lSession.Item("UserID") IsNot Nothing Then
            lResult = lConnection.ConnectionString
        End If

        Return lResult
    End Function

    ''' <summary>
    ''' A row from FindAcUser for the given user ID and password marks success; no row runs the
    ''' failure path, which may bar the user, and then ends the session.
    ''' </summary>
    Private Sub SmartMultiDBLoginService_ExecuteLogin(ByVal aSender As BaseLoginService, ByVal e As MultiDbLoginEventArgs) Handles MyBase.ExecuteLogin
        Try
            ' The connection named by the client is acquired first so that every schema command
            ' below runs on it.
            Connection = Engine.ConnectionManager.AcquireConnection(e.Connection, True)
            Dim lDate As Date = Now

            Dim lDR As IDataReader = ServiceSchema.NewDataReaderCommand(Connection, "FindAcUser", _
                                                New String() {"AcUserID", "PwdLogin"}, _
                                                New String() {e.UserID, e.Password}).ExecuteReader

            Try
                If lDR.Read = False Then
                    lDR.Close()
                    ' The first reader is closed before this command runs on the same connection;
                    ' it runs before FindAcUserBarredRecord, so that read sees its effect.
                    Dim ldc As IDbCommand = ServiceSchema.NewCommand(Connection, "Update_AcUserFailCount", _
                                                New String() {"AcUserID"}, _
                                                New String() {e.UserID})
                    ldc.ExecuteNonQuery()
                    ldc.Dispose()

                    Dim lDR2 As IDataReader = ServiceSchema.NewDataReaderCommand(Connection, "FindAcUserBarredRecord", _
                                                        New String() {"AcUserID"}, _
                                                        New String() {e.UserID}).ExecuteReader

                    Dim lPwdStatus As String, lNoOfFails As Integer, lFailsAllowed As Integer
                    Dim lFailDate As Date
                    Try
                        Do While lDR2.Read
                            ' Columns are read by position: 0 fail count, 1 password status, 2
                            ' fails allowed, 3 fail date; with several rows only the last row's
                            ' values remain.
                            lNoOfFails = CType(lDR2.GetValue(0).ToString(), Integer)
                            lPwdStatus = lDR2.GetValue(1).ToString
                            lFailsAllowed = CType(lDR2.GetValue(2).ToString(), Integer)
                            lFailDate = CDate(lDR2.GetValue(3))
                        Loop
                    Finally
                        lDR2.Close()
                    End Try
                    ' With no row read, lPwdStatus stays Nothing, which VB compares equal to an
                    ' empty string, so nothing is barred; a status already BARRED is also skipped.
                    If lPwdStatus <> "" And lPwdStatus <> "BARRED" Then
                        ' For example, 3 fails with 3 allowed bars the user, while 2 fails with 3
                        ' allowed does not.
                        If lNoOfFails >= lFailsAllowed Then
                            ' The new row gets a fresh GUID key, uses the fail date for the
                            ' barred, create and edit dates, the user ID for create and edit by,
                            ' and stamp "0".
                            Dim ldc1 As IDbCommand = ServiceSchema.NewCommand(Connection, "Insert_AcUserBarred", _
                                                        New String() {"AcUserBarredID", "AcUserID", "BarredDate", "BarredReason", "CreateBy", "CreateDate", "EditBy", "EditDate", "Stamp"}, _
                                                        New String() {System.Guid.NewGuid.ToString, e.UserID, CType(lFailDate, String), "Maximum number of login failure reached", e.UserID, CType(lFailDate, String), e.UserID, CType(lFailDate, String), "0"})
                            ldc1.ExecuteNonQuery()
                            ldc1.Dispose()

                            ' Setting PwdStatus to BARRED keeps the check above from inserting a
                            ' second barred record on later failures.
                            Dim ldc2 As IDbCommand = ServiceSchema.NewCommand(Connection, "Update_AcUserPwdStatus", _
                                                        New String() {"PwdStatus", "AcUserID"}, _
                                                        New String() {"BARRED", e.UserID})
                            ldc2.ExecuteNonQuery()
                            ldc2.Dispose()

                        End If
                    End If
                    ' A failed login ends the session, so GetConnectionString returns empty for
                    ' it.
                    DestroySession()
                Else
                    ' Only the flag is set here; user info and session values are filled in after
                    ' the reader is closed.
                    e.LoginSuccessful = True
                End If
            Finally
                ' The failure branch has already closed the reader, so this closes it only on the
                ' success path.
                If Not lDR.IsClosed Then lDR.Close()
            End Try

            If e.LoginSuccessful Then
                e.UserInfo = New UserInfo
                e.UserInfo.UserID = e.UserID
                e.UserInfo.SessionID = SessionID.ToString

                ' GetConnectionString checks UserID, so it returns a connection string only after
                ' this point.
                Session.Item("UserID") = e.UserID
                Session.Item("DAConnectionName") = e.Connection

                ' These two subscriptions are undone by ExecuteLogout.
                SubscribeClientEventSink(GetType(ISmartIMSApprovalEvents))
                SubscribeClientEventSink(GetType(ISmartIMSApprovalRespondEvents))
            End If

        Catch ex As Exception
            ' Exceptions are not rethrown: their message goes back to the client in Privileges of
            ' a new UserInfo.
            e.UserInfo = New RemObjects.DataAbstract.Server.UserInfo
            e.UserInfo.Privileges = New String() {ex.Message}

        End Try

    End Sub

    ''' <summary>
    ''' Undoes the two subscriptions made at login, then ends the session.
    ''' </summary>
    Private Sub SmartMultiDBLoginService_ExecuteLogout(ByVal aSender As BaseLoginService, ByVal e As LogoutEventArgs) Handles MyBase.ExecuteLogout
        UnsubscribeClientEventSink(GetType(ISmartIMSApprovalEvents))
        UnsubscribeClientEventSink(GetType(ISmartIMSApprovalRespondEvents))

        DestroySession()

    End Sub
    ''' <summary>
    ''' Names of every connection definition, from which a client can pick one for login.
    ''' </summary>
    Public Overridable Function GetConnectionNames() As String() Implements ISmartMultiDBLoginService.GetConnectionNames
        Return Engine.ConnectionManager.ConnectionDefinitions.GetNames()
    End Function

    ''' <summary>
    ''' Returns an empty string when no default connection is defined.
    ''' </summary>
    Public Overridable Function GetDefaultConnectionName() As String Implements ISmartMultiDBLoginService.GetDefaultConnectionName
        Dim lDefaultConnection As ConnectionDefinition = Engine.ConnectionManager.ConnectionDefinitions.DefaultItem
        If lDefaultConnection IsNot Nothing Then
            Return lDefaultConnection.Name
        End If
        Return ""
    End Function
End Class
End Namespace
