' Stands in for EurekaLog's .NET exception handler (EurekaLog.EurekaLogSystem.ExceptionHandler),
' which the server switches on first thing in Main. This one catches the unhandled exceptions of the
' process (the Windows Forms UI thread, other threads and unobserved tasks) and writes each one to a
' log file beside the executable and to the trace output. It shows no dialog, so nothing waits for
' an answer.
Imports System.IO
Imports System.Threading
Imports System.Threading.Tasks

Namespace EurekaLogSystem

    Public NotInheritable Class ExceptionHandler

        Private Shared ReadOnly FLock As New Object()
        Private Shared FActive As Boolean

        Private Sub New()
        End Sub

        ''' <summary>The file the exceptions are written to: &lt;exe folder&gt;\&lt;exe name&gt;.EurekaLog.log.</summary>
        Public Shared ReadOnly Property LogFileName As String
            Get
                Dim exePath As String = If(System.Reflection.Assembly.GetEntryAssembly()?.Location, AppDomain.CurrentDomain.BaseDirectory)
                Dim folder As String = Path.GetDirectoryName(exePath)
                If String.IsNullOrEmpty(folder) Then folder = AppDomain.CurrentDomain.BaseDirectory
                Return Path.Combine(folder, Path.GetFileNameWithoutExtension(exePath) & ".EurekaLog.log")
            End Get
        End Property

        ''' <summary>
        ''' Hooks the process's unhandled-exception events. A second call does nothing. The UI thread's
        ''' exceptions are caught (the program keeps running) when no window exists yet.
        ''' </summary>
        Public Shared Sub Activate()
            SyncLock FLock
                If FActive Then Return
                FActive = True
            End SyncLock
            Try
                Application.SetUnhandledExceptionMode(UnhandledExceptionMode.CatchException)
            Catch ex As InvalidOperationException
                ' A window already exists; the ThreadException hook below still applies.
            End Try
            AddHandler Application.ThreadException, AddressOf OnThreadException
            AddHandler AppDomain.CurrentDomain.UnhandledException, AddressOf OnUnhandledException
            AddHandler TaskScheduler.UnobservedTaskException, AddressOf OnUnobservedTaskException
        End Sub

        Private Shared Sub OnThreadException(sender As Object, e As ThreadExceptionEventArgs)
            Log("UI thread", e.Exception)
        End Sub

        Private Shared Sub OnUnhandledException(sender As Object, e As UnhandledExceptionEventArgs)
            Log(If(e.IsTerminating, "Unhandled (terminating)", "Unhandled"), TryCast(e.ExceptionObject, Exception), e.ExceptionObject)
        End Sub

        Private Shared Sub OnUnobservedTaskException(sender As Object, e As UnobservedTaskExceptionEventArgs)
            Log("Unobserved task", e.Exception)
            e.SetObserved()
        End Sub

        Private Shared Sub Log(kind As String, ex As Exception, Optional raw As Object = Nothing)
            Dim text As String = String.Format("[{0:yyyy-MM-dd HH:mm:ss.fff}] {1} exception on thread {2}:{3}{4}{3}",
                                               DateTime.Now, kind, Thread.CurrentThread.ManagedThreadId, Environment.NewLine,
                                               If(ex IsNot Nothing, ex.ToString(), Convert.ToString(raw)))
            System.Diagnostics.Trace.WriteLine(text)
            Try
                SyncLock FLock
                    File.AppendAllText(LogFileName, text & Environment.NewLine)
                End SyncLock
            Catch ioEx As Exception
                Console.Error.WriteLine(text)
            End Try
        End Sub

    End Class

End Namespace
