Imports System.ComponentModel
Imports RemObjects.DataAbstract.Server
Imports RemObjects.SDK.Server
Imports RemObjects.SDK.Server.ClassFactories

Namespace SmartIMSLibrary
	''' <summary>
	''' Registers the class with the remoting framework's standard class factory as
	''' "SmartMultiDBLoginService", bound to the named invoker and activator types.
	''' </summary>
	<StandardClassFactory>
	<RemObjects.SDK.Server.Service(InvokerClass := GetType(SmartMultiDBLoginService_Invoker), ActivatorClass := GetType(SmartMultiDBLoginService_Activator), Name := "SmartMultiDBLoginService")>
	Public Class SmartMultiDBLoginService
		Inherits MultiDbLoginServiceV5
		Implements ISmartMultiDBLoginService
		Private components As Container = Nothing

		''' <summary>
		''' Chains to the two-argument constructor with no session or event manager, so
		''' InitializeComponent runs on both construction paths.
		''' </summary>
		Public Sub New()
			Me.New(Nothing, Nothing)
		End Sub

		Public Sub New(sessionManager As ISessionManager, eventManager As IEventSinkManager)
			MyBase.New(sessionManager, eventManager)
			InitializeComponent()
		End Sub

		Private Sub InitializeComponent()
			MyBase.AllowDataAccess = True
			MyBase.AllowDynamicSelect = True
			MyBase.AllowDynamicWhere = True
			MyBase.AllowExecuteCommands = True
			MyBase.AllowExecuteSQL = True
			MyBase.AllowHttpSchemaAccess = True
			MyBase.AllowSchemaAccess = True
			MyBase.AllowUpdates = True
			MyBase.ServiceSchemaName = "SmartIMSService"
			MyBase.RollbackUpdatesOnError = True
		End Sub

#Region "IDisposable Members"
		''' <summary> 
		''' Releases the resources used by the service.
		''' </summary>
		Protected Overrides Sub Dispose(disposing As Boolean)
			' Managed components are released only when disposing is True, but the base Dispose
			' always runs.
			If disposing AndAlso components IsNot Nothing Then
				components.Dispose()
			End If
			MyBase.Dispose(disposing)
		End Sub
#End Region

		''' <summary>
		''' Returns the definition's connection string only if the name matches a definition, a
		''' session exists for the current SessionID, and that session holds "UserID". "UserID" is
		''' stored only after a successful login, so before login this returns an empty string.
		''' </summary>
		Public Overridable Function GetConnectionString(aConnectionName As String) As String Implements ISmartMultiDBLoginService.GetConnectionString
			Dim result As String = String.Empty
			Dim def As ConnectionDefinition = Engine.ConnectionManager.ConnectionDefinitions.FindItem(aConnectionName)
			Dim userSession As ISession = SessionManager.GetExistingSession(SessionID, False)
			If def IsNot Nothing AndAlso userSession IsNot Nothing AndAlso userSession.Item("UserID") IsNot Nothing Then
				result = def.ConnectionString
			End If
			Return result
		End Function

		''' <summary>
		''' A FindAcUser row for the user and password means success. With no row, the failure is
		''' recorded, the user may be barred, and the session is destroyed. Any exception is caught
		''' and its message is returned in UserInfo.Privileges.
		''' </summary>
		Private Sub SmartMultiDBLoginService_ExecuteLogin(aSender As BaseLoginService, e As MultiDbLoginEventArgs) Handles Me.ExecuteLogin
			Try
				' The client sends the connection name, and the acquired connection is kept on
				' MyBase.Connection so every schema command below runs on it.
				MyBase.Connection = Engine.ConnectionManager.AcquireConnection(CType(e.Connection, String), True)

				Dim thisDate = Now

				Dim drAC As IDataReader = MyBase.ServiceSchema.NewDataReaderCommand(MyBase.Connection, "FindAcUser", New String() {"AcUserID", "PwdLogin"}, New String() {CStr(e.UserID), CStr(e.Password)}).ExecuteReader
				Try
					' drAC is closed before the other commands use the connection. The Finally
					' checks IsClosed so it is not closed twice.
					If Not drAC.Read Then
						drAC.Close()

						'Save login failure
						Dim updateFailCountCmd As IDbCommand = MyBase.ServiceSchema.NewCommand(MyBase.Connection, "Update_AcUserFailCount", New String() {"AcUserID"}, New String() {CStr(e.UserID)})
						' This runs before the barred-record read, so the values read next reflect
						' this update.
						updateFailCountCmd.ExecuteNonQuery()
						updateFailCountCmd.Dispose()

						Dim drBarredRecord As IDataReader = MyBase.ServiceSchema.NewDataReaderCommand(MyBase.Connection, "FindAcUserBarredRecord", New String() {"AcUserID"}, New String() {CStr(e.UserID)}).ExecuteReader
						Dim currentFailCount, allowedFailCount As Integer
						Dim currentPwdStatus As String
						Dim barredDate As Date
						Try
							' Only the last row's values are kept. With no rows, the values stay
							' at 0, Nothing and Date.MinValue.
							While drBarredRecord.Read
								currentFailCount = CInt(drBarredRecord.GetValue(0).ToString)
								currentPwdStatus = drBarredRecord.GetValue(1).ToString
								allowedFailCount = CInt(drBarredRecord.GetValue(2).ToString)
								barredDate = CDate(drBarredRecord.GetValue(3))
							End While
						Finally
							drBarredRecord.Close()
						End Try

						'Bar the user only if not already barred
						If currentPwdStatus <> "" And currentPwdStatus <> "BARRED" Then

							' If no row was read, currentPwdStatus is Nothing, which VB treats as
							' equal to "", so barring is skipped. For example, with
							' allowedFailCount 3, a count of 3 bars the user and a count of 2 does
							' not.
							If currentFailCount >= allowedFailCount Then
								' A new Guid is the key, the user ID fills the creator and editor
								' fields, and barredDate from the record fills every date field.
								Dim insertAcUserBarred As IDbCommand = ServiceSchema.NewCommand(MyBase.Connection, "Insert_AcUserBarred", New String() {"AcUserBarredID", "AcUserID", "BarredDate", "BarredReason", "CreateBy", "CreateDate", "EditBy", "EditDate", "Stamp"}, New String() {Guid.NewGuid().ToString(), CStr(e.UserID), CStr(barredDate), "Maximum number of login failure reached", CStr(e.UserID), CStr(barredDate), CStr(e.UserID), CStr(barredDate), "0"})
								insertAcUserBarred.ExecuteNonQuery()
								insertAcUserBarred.Dispose()

								' Setting the status to BARRED makes the check above skip barring
								' on later failures.
								Dim updatePassStatus As IDbCommand = MyBase.ServiceSchema.NewCommand(MyBase.Connection, "Update_AcUserPwdStatus", New String() {"PwdStatus", "AcUserID"}, New String() {CStr("BARRED"), CStr(e.UserID)})
								updatePassStatus.ExecuteNonQuery()
								updatePassStatus.Dispose()

							End If

						End If

						' End the session
						MyBase.DestroySession()
					Else

						e.LoginSuccessful = True
					End If
				Finally
					If Not drAC.IsClosed Then
						drAC.Close()
					End If
				End Try

				If e.LoginSuccessful Then
					e.UserInfo = New UserInfo
					e.UserInfo.UserID = e.UserID
					e.UserInfo.SessionID = MyBase.SessionID.ToString
					' GetConnectionString reads "UserID" from the session to decide whether a
					' caller is logged in.
					MyBase.Session("UserID") = e.UserID
					MyBase.Session("DAConnectionName") = e.Connection

					' These two sinks are unsubscribed again in ExecuteLogout.
					MyBase.SubscribeClientEventSink(GetType(ISmartIMSApprovalEvents))
					MyBase.SubscribeClientEventSink(GetType(ISmartIMSApprovalRespondEvents))

				End If
			Catch ex As Exception
				e.UserInfo = New UserInfo
				e.UserInfo.Privileges = New String() {ex.Message}
			End Try

		End Sub

		Private Sub SmartMultiDBLoginService_ExecuteLogout(aSender As BaseLoginService, e As LogoutEventArgs) Handles Me.ExecuteLogout

			' Mirrors the two subscriptions made on a successful login, then ends the session.
			MyBase.UnsubscribeClientEventSink(GetType(ISmartIMSApprovalEvents))
			MyBase.UnsubscribeClientEventSink(GetType(ISmartIMSApprovalRespondEvents))

			MyBase.DestroySession()
		End Sub

		Public Overridable Function GetConnectionNames() As String()
			Return RemObjects.DataAbstract.Server.Engine.ConnectionManager.ConnectionDefinitions.GetNames()
		End Function

		''' <summary>
		''' Returns an empty string when no default connection definition is set.
		''' </summary>
		Public Overridable Function GetDefaultConnectionName() As String
			Dim defaultItem As ConnectionDefinition = RemObjects.DataAbstract.Server.Engine.ConnectionManager.ConnectionDefinitions.DefaultItem
			If defaultItem IsNot Nothing Then
				Return defaultItem.Name
			Else
				Return ""
			End If
		End Function
	End Class

End Namespace
