' Runs a background warmup that logs in to each database connection named by the multi-database
' login service and records telemetry marks along the way. Instance lazily creates and then reuses
' one shared object. DoTryLogin starts a BackgroundWorker only when no earlier run is pending, and
' the completion handler clears that state so a later call can start again. Errors inside the
' worker are caught and dropped, so a failed warmup never reaches callers.
Option Explicit On
Imports System
Imports System.ComponentModel


Public Class SmartBackgroundLogin

    Private Shared FInstance As SmartBackgroundLogin
    Private MyWorker As BackgroundWorker
    ''' <summary>
    ''' Starts True so the first DoTryLogin runs, and stays False for the whole time a worker is
    ''' running.
    ''' </summary>
    Private FIsMyWorkerWorkDone As Boolean = True
    Public ReadOnly Property IsMyWorkerWorkDone As Boolean
        Get
            Return FIsMyWorkerWorkDone
        End Get
    End Property

    Protected Sub New()
    End Sub

    Public Shared Function Instance() As SmartBackgroundLogin
        If (FInstance Is Nothing) Then
            FInstance = New SmartBackgroundLogin
        End If
        Return FInstance
    End Function

    Public Sub DoTryLogin()
        ' The flag is cleared before the worker starts, so repeat calls made while a run is in
        ' progress do nothing until WorkerCompleted sets it back.
        If Me.FIsMyWorkerWorkDone Then
            Me.FIsMyWorkerWorkDone = False
            ' A new worker is created for each run, and its handlers are attached before
            ' RunWorkerAsync.
            MyWorker = New BackgroundWorker()

            MyWorker.WorkerReportsProgress = True
            MyWorker.WorkerSupportsCancellation = True

            AddHandler MyWorker.DoWork, New System.ComponentModel.DoWorkEventHandler(AddressOf WorkerDoWork)
            AddHandler MyWorker.ProgressChanged, New System.ComponentModel.ProgressChangedEventHandler(AddressOf WorkerProgressChanged)
            AddHandler MyWorker.RunWorkerCompleted, New System.ComponentModel.RunWorkerCompletedEventHandler(AddressOf WorkerCompleted)

            MyWorker.RunWorkerAsync()
        End If
    End Sub

    Private Sub WorkerDoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs)
        Try
            ' Telemetry: start warmup.
            Global.SmartIMS.SmartServerStartupTelemetry.Instance.Mark("Warmup.Start")

            ' Log in once per active connection name so that each database is warmed up.
            Dim oSmartMultiDBLoginService As New Global.SmartIMS.SmartIMSLibrary.SmartMultiDBLoginService

            Try
                Dim asConnNames() As String = oSmartMultiDBLoginService.GetConnectionNames()
                Global.SmartIMS.SmartServerStartupTelemetry.Instance.Mark("Warmup.ConnNames.Got", String.Format("count={0}", If(asConnNames Is Nothing, 0, asConnNames.Length)))
                If Not asConnNames Is Nothing Then
                    For Each sConnName As String In asConnNames
                        ' Each connection gets its own Try, so a failed login is only recorded as
                        ' Warmup.DB.Failed and the loop goes on to the next name.
                        Try
                            Dim userinfo As New RemObjects.DataAbstract.Server.UserInfo
                            Dim bLoggedIn As Boolean = oSmartMultiDBLoginService.Login("<warmup-user-id>", "<warmup-password>", sConnName, userinfo)
                            Global.SmartIMS.SmartServerStartupTelemetry.Instance.Mark("Warmup.DB.Done", String.Format("{0},login={1}", sConnName, bLoggedIn))
                        Catch oEx As Exception
                            ' Never let one DB's failure break others or the user.
                            Global.SmartIMS.SmartServerStartupTelemetry.Instance.Mark("Warmup.DB.Failed", String.Format("{0},{1}", sConnName, oEx.Message))
                        End Try
                    Next
                End If
            Catch
            Finally
                ' Dispose sits in Finally so it runs even when fetching the connection names
                ' fails, and any error it raises is ignored.
                Try
                    oSmartMultiDBLoginService.Dispose()
                Catch
                End Try
            End Try

            Global.SmartIMS.SmartServerStartupTelemetry.Instance.Mark("Warmup.End")

        Catch

        End Try
    End Sub

    Private Sub WorkerProgressChanged(ByVal sender As Object, ByVal e As ProgressChangedEventArgs)
    End Sub

    Private Sub WorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs)
        ' RunWorkerCompleted is raised after WorkerDoWork returns, which lets the next DoTryLogin
        ' start a new run.
        Me.FIsMyWorkerWorkDone = True
    End Sub

End Class
