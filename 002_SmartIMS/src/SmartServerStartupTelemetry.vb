''' <summary>
''' Lightweight CSV telemetry for SmartServer boot.
''' One shared StopWatch per process run captures cumulative ms at each boot step,
''' plus the delta since the previous step. Output is appended to a CSV file in
''' %LocalAppData%\EldeNix\DynaMod\BootTelemetry so we can find slow steps later.
''' Thread-safe appends; on a slow/offline disk we silently swallow IO errors so
''' telemetry never breaks server startup.
''' </summary>
Public Class SmartServerStartupTelemetry
    ''' <summary>
    ''' Created at most once, guarded by FInstanceLock with a check both before and inside the lock.
    ''' </summary>
    Private Shared FInstance As SmartServerStartupTelemetry
    Private Shared ReadOnly FInstanceLock As New Object
    Private Shared ReadOnly FWriteLock As New Object
    ''' <summary>
    ''' FMarkLock guards only the stopwatch readings and FWriteLock only the file, so taking a
    ''' timing never waits on another thread's disk write.
    ''' </summary>
    Private Shared ReadOnly FMarkLock As New Object

    Private FRunID As String
    Private FRunStartedAt As DateTime
    Private FWatch As Stopwatch
    Private FLastMs As Long
    Private FCsvPath As String
    Private FEnabled As Boolean

    Public Shared ReadOnly Property Instance() As SmartServerStartupTelemetry
        Get
            If FInstance Is Nothing Then
                SyncLock FInstanceLock
                    If FInstance Is Nothing Then
                        FInstance = New SmartServerStartupTelemetry()
                    End If
                End SyncLock
            End If
            Return FInstance
        End Get
    End Property

    Private Sub New()
        ' The first 12 of the 32 hex digits of a new GUID identify this run's rows in the shared
        ' file.
        FRunID = Guid.NewGuid().ToString("N").Substring(0, 12)
        FRunStartedAt = Date.Now
        ' Timing starts at the first use of Instance, not at process start, so ElapsedTotalMs
        ' counts from that point.
        FWatch = Stopwatch.StartNew()
        FLastMs = 0
        FEnabled = True

        Try
            Dim dir As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "EldeNix\DynaMod\BootTelemetry")
            If Not IO.Directory.Exists(dir) Then IO.Directory.CreateDirectory(dir)
            FCsvPath = IO.Path.Combine(dir, "server-startup-timing.csv")
        Catch
            ' If the folder cannot be created, every Mark returns at once and nothing is written.
            FEnabled = False
        End Try
    End Sub

    Public ReadOnly Property RunID() As String
        Get
            Return FRunID
        End Get
    End Property

    Public ReadOnly Property CsvPath() As String
        Get
            Return FCsvPath
        End Get
    End Property

    ''' <summary>Record a boot milestone; appends one row to the CSV. Never throws.</summary>
    Public Sub Mark(ByVal stepName As String)
        Mark(stepName, "")
    End Sub

    Public Sub Mark(ByVal stepName As String, ByVal context As String)
        If Not FEnabled Then Exit Sub

        Try
            Dim cumMs As Long
            Dim deltaMs As Long
            SyncLock FMarkLock
                cumMs = FWatch.ElapsedMilliseconds
                ' Reading and updating FLastMs under one lock gives each mark its own interval. A
                ' first Mark at 120 ms records a delta of 120, because FLastMs starts at 0, and a
                ' next Mark at 450 ms records 330.
                deltaMs = cumMs - FLastMs
                FLastMs = cumMs
            End SyncLock

            Dim machineName As String = SafeMachineName()
            Dim port As String = SafePort()

            SyncLock FWriteLock
                ' The header is written only when the file is missing or empty, so rows from later
                ' runs append under the first header.
                Dim writeHeader As Boolean = Not IO.File.Exists(FCsvPath) OrElse (New IO.FileInfo(FCsvPath)).Length = 0
                Using writer As New IO.StreamWriter(FCsvPath, True, Text.Encoding.UTF8)
                    If writeHeader Then
                        writer.WriteLine("RunID,RunStartedAt,Step,ElapsedTotalMs,DeltaMs,MachineName,Port,Context")
                    End If
                    writer.WriteLine(String.Format("{0},{1},{2},{3},{4},{5},{6},{7}",
                                                   FRunID,
                                                   FRunStartedAt.ToString("yyyy-MM-dd HH:mm:ss"),
                                                   CsvEscape(stepName),
                                                   cumMs,
                                                   deltaMs,
                                                   CsvEscape(machineName),
                                                   CsvEscape(port),
                                                   CsvEscape(context)))
                End Using
            End SyncLock
        Catch
            ' Telemetry must never crash the server boot path.
        End Try
    End Sub

    Private Function CsvEscape(ByVal s As String) As String
        If String.IsNullOrEmpty(s) Then Return ""
        ' Values containing a comma, quote or line break are quoted with inner quotes doubled,
        ' e.g. a,"b becomes "a,""b"; Nothing or empty becomes an empty field.
        If s.IndexOfAny(New Char() {","c, """"c, vbCr, vbLf}) >= 0 Then
            Return """" & s.Replace("""", """""") & """"
        End If
        Return s
    End Function

    Private Function SafeMachineName() As String
        Try
            Return Environment.MachineName
        Catch
            Return ""
        End Try
    End Function

    Private Function SafePort() As String
        Try
            ' Any failure in the embedded database lookup leaves the Port column empty rather than
            ' aborting the mark.
            Return SmartServerEmbeddedDB.Instance().ServerPort()
        Catch
            Return ""
        End Try
    End Function

End Class
