Imports System.Data
Imports System.Data.Common
Imports System.IO
Imports System.IO.Compression
Imports System.Threading
Imports IAbstractConnection = RemObjects.DataAbstract.Server.IAbstractConnection
Imports RemObjects.DataAbstract.Server.Engine

''' <summary>
''' Prepares queued report data in the background from rows of dbo.AcReportPrepRun. Pump starts at
''' most one BackgroundWorker at a time, and that worker drains every defined connection in turn.
''' For each connection it repeatedly takes a connection, requeues interrupted runs (once per name
''' for the life of the process), reloads its limits, claims the next run and processes it, then
''' prunes old runs once nothing is left. A run decompresses a gzip XML DataSet, executes each query
''' listed in its ReportDataSource table, and stores a gzip XML result as Ready, Failed or
''' Cancelled. During each query a watcher thread polls the cancel flag and can cancel or kill the
''' session.
''' </summary>
Public Class SmartReportPrepWorker
	Private Shared FInstance As SmartReportPrepWorker
	Private FWorker As System.ComponentModel.BackgroundWorker
	''' <summary>
	''' Set in Pump and cleared only in WorkerCompleted, so a second Pump call while a worker is
	''' running does nothing.
	''' </summary>
	Private FIsBusy As Boolean
	''' <summary>
	''' These limits are defaults; LoadSettings overwrites them from the database before each claim.
	''' </summary>
	Private FCommandTimeoutSec As Integer = 1800
	''' <summary>
	''' 10 MB, which is 10,485,760 bytes, compared against the compressed result size.
	''' </summary>
	Private FMaxResultBytes As Long = 10 * 1024 * 1024
	Private FMaxRows As Integer = 200000
	Private FStaleHours As Integer = 2
	Private FRetentionDays As Integer = 7
	Private FHardDeleteDays As Integer = 30
	''' <summary>
	''' The row loop checks the watcher's cancel flag only after this many rows have been read.
	''' </summary>
	Private Const FCancelCheckRows As Integer = 20000
	''' <summary>
	''' Shared across the process, with names compared without regard to case. A name is added
	''' before its recovery update runs, so a failed recovery is not tried again.
	''' </summary>
	Private Shared ReadOnly FRecoveredConns As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)

	Protected Sub New()
		FIsBusy = False
	End Sub

	Public Shared Function Instance() As SmartReportPrepWorker
		If (FInstance Is Nothing) Then
			FInstance = New SmartReportPrepWorker()
		End If
		Return FInstance
	End Function

	Public ReadOnly Property IsBusy() As Boolean
		Get
			Return FIsBusy
		End Get
	End Property

	''' <summary>
	''' If RunWorkerAsync throws, the flag is reset so a later Pump can try again. Each call builds
	''' a fresh worker with its own handlers.
	''' </summary>
	Public Sub Pump()
		If FIsBusy Then Return
		FIsBusy = True
		Try
			FWorker = New System.ComponentModel.BackgroundWorker()
			AddHandler FWorker.DoWork, AddressOf Me.WorkerDoWork
			AddHandler FWorker.RunWorkerCompleted, AddressOf Me.WorkerCompleted
			FWorker.RunWorkerAsync()
		Catch
			FIsBusy = False
		End Try
	End Sub

	''' <summary>
	''' A failure on one connection is logged and the loop moves on to the next connection; any
	''' outer failure is swallowed.
	''' </summary>
	Private Sub WorkerDoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
		Try
			Dim connNames = ConnectionManager.ConnectionDefinitions.GetNames()
			If connNames Is Nothing Then Return
			For Each connName In connNames
				Try
					DrainConnection(connName)
				Catch ex As Exception
					System.Diagnostics.Trace.WriteLine("SmartReportPrepWorker: drain failed for connection " & connName & ": " & ex.ToString())
				End Try
			Next
		Catch ex As Exception
		End Try
	End Sub

	''' <summary>
	''' RunWorkerCompleted fires even when DoWork throws, so the busy flag is always cleared once
	''' the worker finishes.
	''' </summary>
	Private Sub WorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
		FIsBusy = False
	End Sub

	''' <summary>
	''' Each pass takes a new connection and releases it in Finally. The loop ends only when
	''' ClaimNext finds no run, and pruning happens only at that point. An exception from ClaimNext
	''' leaves this method and is logged by WorkerDoWork.
	''' </summary>
	Private Sub DrainConnection(ByVal connName As String)
		Do
			Dim conn As IAbstractConnection = ConnectionManager.AcquireConnection(connName, True)
			Try
				RecoverInterruptedRunsOnce(conn, connName)
				LoadSettings(conn)
				Dim run As ReportPrepRunInfo = ClaimNext(conn)
				If run Is Nothing Then
					Prune(conn)
					Exit Do
				End If
				ProcessRun(conn, connName, run)
			Finally
				ReleaseConn(conn)
			End Try
		Loop
	End Sub

	''' <summary>
	''' The first update marks Running runs that have a cancel request as Cancelled. The second
	''' update requeues all remaining Running runs, clearing StartedDate and Heartbeat. The order
	''' matters: if the statements were swapped, runs with a cancel request would be requeued. Any
	''' error is ignored.
	''' </summary>
	Private Sub RecoverInterruptedRunsOnce(ByVal conn As Object, ByVal connName As String)
		SyncLock FRecoveredConns
			If FRecoveredConns.Contains(connName) Then Return
			FRecoveredConns.Add(connName)
		End SyncLock
		Try
			Using cmd As IDbCommand = conn.NewCommand("UPDATE dbo.AcReportPrepRun SET RunStatus='Cancelled', CompletedDate=GETDATE(), Stamp=Stamp+1, EditDate=GETDATE() WHERE RunStatus='Running' AND IsCancelRequested='Y'; UPDATE dbo.AcReportPrepRun SET RunStatus='Queued', StartedDate=NULL, Heartbeat=NULL, Stamp=Stamp+1, EditDate=GETDATE() WHERE RunStatus='Running';", CommandType.Text)
				cmd.CommandTimeout = 120
				cmd.ExecuteNonQuery()
			End Using
		Catch
		End Try
	End Sub

	''' <summary>
	''' Reads one settings row. Each value falls back to the current field value when it is null or
	''' cannot be converted. MaxResultMB instead falls back to 10, and a value of 25 gives
	''' 26,214,400 bytes. If reading stops partway, the fields already assigned keep their new
	''' values.
	''' </summary>
	Private Sub LoadSettings(ByVal conn As Object)
		Try
			Using cmd As IDbCommand = conn.NewCommand("EXEC dbo.pfReportPrepGetSettings", CommandType.Text)
				cmd.CommandTimeout = 60
				Using reader As IDataReader = cmd.ExecuteReader()
					If reader.Read() Then
						FCommandTimeoutSec = SafeInt(reader.Item("CommandTimeoutSec"), FCommandTimeoutSec)
						Dim maxMB = SafeInt(reader.Item("MaxResultMB"), 10)
						FMaxResultBytes = CLng(maxMB) * 1024 * 1024
						FMaxRows = SafeInt(reader.Item("MaxRows"), FMaxRows)
						FStaleHours = SafeInt(reader.Item("StaleHours"), FStaleHours)
						FRetentionDays = SafeInt(reader.Item("RetentionDays"), FRetentionDays)
						FHardDeleteDays = SafeInt(reader.Item("HardDeleteDays"), FHardDeleteDays)
					End If
					reader.Close()
				End Using
			End Using
		Catch
		End Try
	End Sub

	''' <summary>
	''' Returns the default for Nothing, DBNull or text that cannot be converted. Convert.ToInt32
	''' rounds decimals to the nearest even integer, so 2.5 becomes 2 and 3.5 becomes 4.
	''' </summary>
	Private Function SafeInt(ByVal o As Object, ByVal dflt As Integer) As Integer
		If (o Is Nothing) OrElse IsDBNull(o) Then Return dflt
		Try
			Return Convert.ToInt32(o)
		Catch
			Return dflt
		End Try
	End Function

	''' <summary>
	''' Returns Nothing when the procedure yields no row, which is what ends DrainConnection's loop.
	''' Only the first row is read, and RequestEnvelope stays Nothing when the column is null.
	''' </summary>
	Private Function ClaimNext(ByVal conn As Object) As ReportPrepRunInfo
		Dim runInfo As ReportPrepRunInfo = Nothing
		Using cmd As IDbCommand = conn.NewCommand("EXEC dbo.pfReportPrepClaimNext @StaleHours = " & FStaleHours.ToString(), CommandType.Text)
			cmd.CommandTimeout = 120
			Using reader As IDataReader = cmd.ExecuteReader()
				If reader.Read() Then
					runInfo = New ReportPrepRunInfo()
					runInfo.RunID = New Guid(reader.Item("AcReportPrepRunID").ToString())
					runInfo.AcObjectID = SafeStr(reader.Item("AcObjectID"))
					runInfo.AcReportFormatID = SafeStr(reader.Item("AcReportFormatID"))
					runInfo.ReportTitle = SafeStr(reader.Item("ReportTitle"))
					Dim envObj = reader.Item("RequestEnvelope")
					If (envObj IsNot Nothing) AndAlso Not IsDBNull(envObj) Then
						runInfo.RequestEnvelope = CType(envObj, Byte())
					End If
				End If
				reader.Close()
			End Using
		End Using
		Return runInfo
	End Function

	''' <summary>
	''' Every outcome, including caught exceptions, tries to record a final status through
	''' CompleteSafe. Failures while recording an exception's status are swallowed so that the
	''' connection loop continues.
	''' </summary>
	Private Sub ProcessRun(ByVal conn As Object, ByVal connName As String, ByVal run As ReportPrepRunInfo)
		Dim ds As DataSet = Nothing
		Try
			If (run.RequestEnvelope Is Nothing) OrElse (run.RequestEnvelope.Length = 0) Then
				CompleteSafe(conn, connName, run.RunID, "Failed", Nothing, Nothing, Nothing, "Empty report request envelope.")
				Return
			End If
			ds = DeserializeEnvelope(run.RequestEnvelope)

			Dim rdsTable As DataTable = ds.Tables("ReportDataSource")
			If rdsTable Is Nothing Then
				CompleteSafe(conn, connName, run.RunID, "Failed", Nothing, Nothing, Nothing, "Report envelope has no ReportDataSource metadata.")
				Return
			End If

			' The session id lets the cancel watcher kill this session. If the query fails, the id
			' stays 0 and the kill step is skipped.
			Dim workerSpid As Integer = 0
			Try
				Using cmd As IDbCommand = conn.NewCommand("SELECT @@SPID", CommandType.Text)
					cmd.CommandTimeout = 60
					workerSpid = Convert.ToInt32(cmd.ExecuteScalar())
				End Using
			Catch
			End Try

			' A single total covers all data sources, so FMaxRows caps their sum: with a 200,000
			' limit, two sources of 150,000 rows fail during the second one.
			Dim total As Integer = 0
			For Each row As DataRow In rdsTable.Rows
				' The cancel flag and heartbeat are checked only between data sources here; during
				' a query, the watcher handles cancellation.
				If IsCancelRequested(conn, run.RunID) Then
					CompleteSafe(conn, connName, run.RunID, "Cancelled", Nothing, Nothing, Nothing, Nothing)
					Return
				End If
				UpdateHeartbeat(conn, run.RunID)

				Dim dataSourceName As String = SafeStr(row("DataSourceName"))
				Dim sqlStmt As String = SafeStr(row("DataSourceQueryFullBind"))
				' Rows that lack a name or SQL text are skipped without any error.
				If (dataSourceName <> "") AndAlso (sqlStmt <> "") Then
					Dim table As DataTable = RunSqlToTable(conn, dataSourceName, sqlStmt, connName, run.RunID, total, workerSpid)
					' A table with the same name already in the envelope is replaced by the
					' freshly queried one.
					If ds.Tables.Contains(dataSourceName) Then
						ds.Tables.Remove(dataSourceName)
					End If
					ds.Tables.Add(table)
				End If
			Next

			' The size limit is applied to the compressed bytes, not to the raw XML.
			Dim zipData As Byte() = SerializeResult(ds)
			If zipData.Length > FMaxResultBytes Then
				CompleteSafe(conn, connName, run.RunID, "Failed", Nothing, Nothing, Nothing, "The prepared report is too large to view (over the size limit). Narrow the filters or date range, or export it instead.")
				Return
			End If
			CompleteSafe(conn, connName, run.RunID, "Ready", zipData, total, CLng(zipData.Length), Nothing)
		Catch ex As ReportPrepTooLargeException
			Try
				' The limit is shown with digit grouping in the current culture, for example
				' 200,000.
				CompleteSafe(conn, connName, run.RunID, "Failed", Nothing, Nothing, Nothing, "This report returns too many rows to prepare for background viewing (over " & FMaxRows.ToString("#,##0") & " rows). Narrow the filters or date range, or export it instead.")
			Catch
			End Try
		Catch ex As ReportPrepCancelledException
			Try
				CompleteSafe(conn, connName, run.RunID, "Cancelled", Nothing, Nothing, Nothing, Nothing)
			Catch
			End Try
		Catch ex As OutOfMemoryException
			Try
				' The data set reference is dropped and memory is collected before recording the
				' failure, so the update has memory to work with.
				ds = Nothing
				GC.Collect()
			Catch
			End Try
			Try
				CompleteSafe(conn, connName, run.RunID, "Failed", Nothing, Nothing, Nothing, "The report is too large to prepare on the server. Narrow the filters or date range, or export it instead.")
			Catch
			End Try
		Catch ex As Exception
			Try
				CompleteSafe(conn, connName, run.RunID, "Failed", Nothing, Nothing, Nothing, ex.Message)
			Catch
			End Try
		Finally
			' Runs after every outcome, so the memory used by one run is released before the next
			' claim.
			ds = Nothing
			Try
				GC.Collect()
			Catch
			End Try
		End Try
	End Sub

	''' <summary>
	''' totalRows is passed ByRef and keeps growing across calls. A column with no name becomes
	''' ColumnN, counting from 1, and duplicate names get suffixes: two Amount columns become Amount
	''' and Amount_2.
	''' </summary>
	Private Function RunSqlToTable(ByVal conn As Object, ByVal tableName As String, ByVal sql As String, ByVal connName As String, ByVal runId As Guid, ByRef totalRows As Integer, Optional ByVal workerSpid As Integer = 0) As DataTable
		Dim table As New DataTable(tableName)
		Using cmd As IDbCommand = conn.NewCommand(sql, CommandType.Text)
			cmd.CommandTimeout = FCommandTimeoutSec
			Dim watcher As New ReportPrepCancelWatcher(connName, runId, cmd, 2000, workerSpid)
			watcher.StartWatch()
			Try
				Using reader As IDataReader = cmd.ExecuteReader()
					Dim fieldCount As Integer = reader.FieldCount
					For i As Integer = 0 To fieldCount - 1
						Dim colName As String = reader.GetName(i)
						If String.IsNullOrEmpty(colName) Then colName = "Column" & (i + 1).ToString()
						Dim baseName As String = colName
						Dim n As Integer = 1
						While table.Columns.Contains(colName)
							n += 1
							colName = baseName & "_" & n.ToString()
						End While
						Dim colType As Type = reader.GetFieldType(i)
						If colType Is Nothing Then colType = GetType(Object)
						table.Columns.Add(colName, colType)
					Next
					' The buffer holds fieldCount elements and is reused for every row; Rows.Add
					' copies the values into a new row, so reusing it is sound.
					Dim buffer(Math.Max(0, fieldCount - 1)) As Object
					Dim sinceCancelCheck As Integer = 0
					Do While reader.Read()
						reader.GetValues(buffer)
						table.Rows.Add(buffer)
						totalRows += 1
						' The limit is checked after the row is added, so the exception is thrown
						' on row FMaxRows + 1.
						If totalRows > FMaxRows Then
							Throw New ReportPrepTooLargeException()
						End If
						sinceCancelCheck += 1
						If sinceCancelCheck >= FCancelCheckRows Then
							sinceCancelCheck = 0
							If watcher.WasCancelled Then
								Throw New ReportPrepCancelledException()
							End If
						End If
					Loop
					reader.Close()
				End Using
			Catch ex As ReportPrepTooLargeException
				Throw
			Catch ex As ReportPrepCancelledException
				Throw
			Catch ex As Exception
				' An error raised because the watcher cancelled or killed the command is reported
				' as a cancellation rather than as a failure.
				If watcher.WasCancelled Then
					Throw New ReportPrepCancelledException()
				End If
				Throw
			Finally
				' Always stops the watcher, waiting up to 5 seconds for its thread to finish.
				watcher.StopWatch()
			End Try
		End Using
		Return table
	End Function

	''' <summary>
	''' Shared so that the watcher thread can call it on its own connection. A missing run row gives
	''' Nothing, which counts as not cancelled.
	''' </summary>
	Private Shared Function IsCancelRequested(ByVal conn As Object, ByVal runId As Guid) As Boolean
		Using cmd As IDbCommand = conn.NewCommand("SELECT IsCancelRequested FROM dbo.AcReportPrepRun WHERE AcReportPrepRunID = '" & runId.ToString() & "'", CommandType.Text)
			cmd.CommandTimeout = 60
			Dim o = cmd.ExecuteScalar()
			Return (o IsNot Nothing) AndAlso (Not IsDBNull(o)) AndAlso (o.ToString() = "Y")
		End Using
	End Function

	''' <summary>
	''' Errors are ignored, so a missed heartbeat never stops a run.
	''' </summary>
	Private Sub UpdateHeartbeat(ByVal conn As Object, ByVal runId As Guid)
		Try
			Using cmd As IDbCommand = conn.NewCommand("UPDATE dbo.AcReportPrepRun SET Heartbeat = GETDATE() WHERE AcReportPrepRunID = '" & runId.ToString() & "'", CommandType.Text)
				cmd.CommandTimeout = 60
				cmd.ExecuteNonQuery()
			End Using
		Catch
		End Try
	End Sub

	''' <summary>
	''' Nothing values and empty error text are stored as database nulls, and the current retention
	''' setting is passed along with the status.
	''' </summary>
	Private Sub Complete(ByVal conn As Object, ByVal runId As Guid, ByVal status As String, ByVal resultData As Byte(), ByVal rowCountTotal As Object, ByVal resultSizeBytes As Object, ByVal errorMessage As String)
		Using cmd As IDbCommand = conn.NewCommand("EXEC dbo.pfReportPrepComplete @AcReportPrepRunID = @id, @RunStatus = @st, @ResultData = @rd, @RowCountTotal = @rc, @ResultSizeBytes = @sz, @ErrorMessage = @err, @RetentionDays = @ret", CommandType.Text)
			cmd.CommandTimeout = 300
			AddParam(cmd, "@id", runId)
			AddParam(cmd, "@st", status)
			AddParam(cmd, "@rd", If(resultData Is Nothing, DBNull.Value, CType(resultData, Object)))
			AddParam(cmd, "@rc", If(rowCountTotal Is Nothing, DBNull.Value, rowCountTotal))
			AddParam(cmd, "@sz", If(resultSizeBytes Is Nothing, DBNull.Value, resultSizeBytes))
			AddParam(cmd, "@err", If(String.IsNullOrEmpty(errorMessage), DBNull.Value, CType(errorMessage, Object)))
			AddParam(cmd, "@ret", CType(FRetentionDays, Object))
			cmd.ExecuteNonQuery()
		End Using
	End Sub

	''' <summary>
	''' If the first attempt throws, for example on a connection whose session was killed, it
	''' retries once on a new connection and releases that connection afterwards. A second failure
	''' reaches the caller.
	''' </summary>
	Private Sub CompleteSafe(ByVal conn As Object, ByVal connName As String, ByVal runId As Guid, ByVal status As String, ByVal resultData As Byte(), ByVal rowCountTotal As Object, ByVal resultSizeBytes As Object, ByVal errorMessage As String)
		Try
			Complete(conn, runId, status, resultData, rowCountTotal, resultSizeBytes, errorMessage)
		Catch
			Dim fresh As Object = ConnectionManager.AcquireConnection(connName, True)
			Try
				Complete(fresh, runId, status, resultData, rowCountTotal, resultSizeBytes, errorMessage)
			Finally
				ReleaseConn(fresh)
			End Try
		End Try
	End Sub

	''' <summary>
	''' Errors are ignored; this runs only after the queue for the connection is empty.
	''' </summary>
	Private Sub Prune(ByVal conn As Object)
		Try
			Using cmd As IDbCommand = conn.NewCommand("EXEC dbo.pfReportPrepPrune @RetentionDays = " & FRetentionDays.ToString() & ", @HardDeleteDays = " & FHardDeleteDays.ToString() & ", @StaleHours = " & FStaleHours.ToString(), CommandType.Text)
				cmd.CommandTimeout = 300
				cmd.ExecuteNonQuery()
			End Using
		Catch
		End Try
	End Sub

	''' <summary>
	''' Uses reflection to find a public ReleaseConnection overload that takes one parameter not
	''' passed ByRef, and invokes it. If no such overload exists, nothing is released, and any
	''' errors are swallowed.
	''' </summary>
	Private Shared Sub ReleaseConn(ByVal conn As Object)
		If conn Is Nothing Then Return
		Try
			Dim cm As Object = ConnectionManager
			For Each m As Reflection.MethodInfo In cm.GetType().GetMethods()
				If m.Name = "ReleaseConnection" Then
					Dim ps = m.GetParameters()
					If (ps.Length = 1) AndAlso (Not ps(0).ParameterType.IsByRef) Then
						m.Invoke(cm, New Object() {conn})
						Return
					End If
				End If
			Next
		Catch
		End Try
	End Sub

	Private Sub AddParam(ByVal cmd As IDbCommand, ByVal name As String, ByVal value As Object)
		Dim p As IDbDataParameter = cmd.CreateParameter()
		p.ParameterName = name
		p.Value = If(value Is Nothing, DBNull.Value, value)
		cmd.Parameters.Add(p)
	End Sub

	''' <summary>
	''' The envelope is a gzip-compressed DataSet in XML form.
	''' </summary>
	Private Function DeserializeEnvelope(ByVal blob As Byte()) As DataSet
		Dim decompressed As Byte() = GzipDecompress(blob)
		Dim ds As New DataSet()
		Using ms As New MemoryStream(decompressed)
			ds.ReadXml(ms)
		End Using
		Return ds
	End Function

	''' <summary>
	''' leaveOpen keeps the memory stream usable after the gzip stream closes. Closing the gzip
	''' stream first writes its footer, which is why ToArray comes after the inner Using block.
	''' </summary>
	Private Function SerializeResult(ByVal ds As DataSet) As Byte()
		Using ms As New MemoryStream()
			Using gz As New GZipStream(ms, CompressionMode.Compress, True)
				' WriteSchema embeds the table schema, so column types survive when the result is
				' read back.
				ds.WriteXml(gz, XmlWriteMode.WriteSchema)
			End Using
			Return ms.ToArray()
		End Using
	End Function

	Private Function GzipCompress(ByVal data As Byte()) As Byte()
		Using ms As New MemoryStream()
			Using gz As New GZipStream(ms, CompressionMode.Compress)
				gz.Write(data, 0, data.Length)
			End Using
			Return ms.ToArray()
		End Using
	End Function

	Private Function GzipDecompress(ByVal data As Byte()) As Byte()
		Using ms As New MemoryStream(data)
			Using gz As New GZipStream(ms, CompressionMode.Decompress)
				Using outStream As New MemoryStream()
					gz.CopyTo(outStream)
					Return outStream.ToArray()
				End Using
			End Using
		End Using
	End Function

	Private Function SafeStr(ByVal o As Object) As String
		If (o Is Nothing) OrElse IsDBNull(o) Then Return ""
		Return o.ToString()
	End Function

	Private Class ReportPrepRunInfo
		Public RunID As Guid
		Public AcObjectID As String
		Public AcReportFormatID As String
		Public ReportTitle As String
		Public RequestEnvelope As Byte()
	End Class

	Private Class ReportPrepTooLargeException
		Inherits Exception
	End Class

	Private Class ReportPrepCancelledException
		Inherits Exception
	End Class

	''' <summary>
	''' Watches one command from its own thread and connection, because the worker's connection is
	''' busy running the query.
	''' </summary>
	Private Class ReportPrepCancelWatcher
		Private ReadOnly FConnName As String
		Private ReadOnly FRunId As Guid
		Private ReadOnly FCmd As IDbCommand
		Private ReadOnly FPollMs As Integer
		Private ReadOnly FSpid As Integer
		''' <summary>
		''' The time in milliseconds between cancelling the command and killing the session.
		''' </summary>
		Private Const KillGraceMs As Integer = 10000
		Private FThread As Thread
		''' <summary>
		''' Integer flags allow atomic reads and writes through Interlocked; 1 means the flag is
		''' set.
		''' </summary>
		Private FStopFlag As Integer
		Private FCancelledFlag As Integer

		Public Sub New(ByVal connName As String, ByVal runId As Guid, ByVal cmd As IDbCommand, ByVal pollMs As Integer, Optional ByVal workerSpid As Integer = 0)
			FConnName = connName
			FRunId = runId
			FCmd = cmd
			' The poll interval has a floor of 500 ms, so the 2000 ms used by RunSqlToTable is
			' kept unchanged.
			FPollMs = Math.Max(500, pollMs)
			FSpid = workerSpid
		End Sub

		Public ReadOnly Property WasCancelled() As Boolean
			Get
				' CompareExchange with 0 and 0 never changes the value; here it serves as an
				' atomic read.
				Return Interlocked.CompareExchange(FCancelledFlag, 0, 0) = 1
			End Get
		End Property

		Public Sub StartWatch()
			FThread = New Thread(AddressOf Run)
			' A background thread does not keep the process alive.
			FThread.IsBackground = True
			FThread.Name = "ReportPrepCancelWatcher"
			FThread.Start()
		End Sub

		Public Sub StopWatch()
			Interlocked.Exchange(FStopFlag, 1)
			Try
				' After the 5 second timeout, the thread may still be blocked in a database call.
				If FThread IsNot Nothing Then FThread.Join(5000)
			Catch
			End Try
		End Sub

		Private Function ShouldStop() As Boolean
			Return Interlocked.CompareExchange(FStopFlag, 0, 0) = 1
		End Function

		''' <summary>
		''' Sleeps in 100 ms slices so that a stop request is noticed quickly; with a 2000 ms poll
		''' there are 20 slices between checks. Once a cancel request is seen, it sets the flag,
		''' cancels the command, waits the grace period, and then kills the session if the id is
		''' known. A stop request during the grace period skips the kill.
		''' </summary>
		Private Sub Run()
			Dim c As Object = Nothing
			Try
				c = ConnectionManager.AcquireConnection(FConnName, True)
				Do
					For elapsed As Integer = 0 To FPollMs - 1 Step 100
						If ShouldStop() Then Return
						Thread.Sleep(100)
					Next
					If ShouldStop() Then Return
				Loop Until IsCancelRequested(c, FRunId)

				Interlocked.Exchange(FCancelledFlag, 1)
				Try
					FCmd.Cancel()
				Catch
				End Try

				For i As Integer = 0 To KillGraceMs - 1 Step 100
					If ShouldStop() Then Return
					Thread.Sleep(100)
				Next
				If ShouldStop() Then Return
				If FSpid > 0 Then
					Try
						Using k As IDbCommand = c.NewCommand("KILL " & FSpid.ToString(), CommandType.Text)
							k.CommandTimeout = 30
							k.ExecuteNonQuery()
						End Using
					Catch ex2 As Exception
						System.Diagnostics.Trace.WriteLine("SmartReportPrepWorker: KILL fallback failed for run " & FRunId.ToString() & ": " & ex2.Message)
					End Try
				End If
			Catch ex As Exception
				Try
					System.Diagnostics.Trace.WriteLine("SmartReportPrepWorker: cancel watcher failed for run " & FRunId.ToString() & ": " & ex.Message)
				Catch
				End Try
			Finally
				ReleaseConn(c)
			End Try
		End Sub
	End Class
End Class
