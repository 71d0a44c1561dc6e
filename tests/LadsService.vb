Imports System.IO

''' <summary>
''' Runs LADS from beside the tests under mono-service, as the start script does, in a test's
''' folder with the test's settings and an empty queue, until Dispose.
''' </summary>
Public Class LadsService
    Implements IDisposable

    ''' <summary>
    ''' This is the service's own copy of the queue in the test's folder, kept apart from the queue
    ''' beside the tests.
    ''' </summary>
    Public ReadOnly Database As String
    Private ReadOnly host As Process
    Private ReadOnly output As New Text.StringBuilder()

    Public Sub New(ByVal settings As TestSettings)
        Database = Path.Combine(settings.Root, "LADS.mdb")
        ' The source file beside the tests has already been emptied by TestSettings. File.Copy
        ' throws if the folder already holds a LADS.mdb.
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "LADS.mdb"), Database)
        ' --no-daemon keeps mono-service in the process that Kill stops, and -l:lads.lock names
        ' its lock file, which is resolved in the working folder.
        Dim start As New ProcessStartInfo("mono-service", "--no-daemon -l:lads.lock """ & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "LADS.exe") & """") With {
            .WorkingDirectory = settings.Root, .UseShellExecute = False, .RedirectStandardOutput = True}
        ' MONO_IOMAP=all makes Mono match paths regardless of case and slash direction.
        start.EnvironmentVariables("MONO_IOMAP") = "all"
        host = Process.Start(start)
        AddHandler host.OutputDataReceived, Sub(sender, e)
                                                SyncLock output
                                                    output.AppendLine(e.Data)
                                                End SyncLock
                                            End Sub
        host.BeginOutputReadLine()
        ' Start-up is judged from the trace file, not from the printed output. A logged start
        ' error also ends the wait, which leaves the test to fail on its own checks.
        If Not TestSettings.WaitFor(Function() settings.Trace().Contains("LADS started.") OrElse settings.Trace().Contains("Error starting service")) Then
            ' The host is killed before throwing because a constructor that throws leaves Using
            ' with no object to dispose.
            Dispose()
            Throw New TimeoutException("LADS did not start: " & settings.Trace())
        End If
    End Sub

    ''' <summary>What the service has printed so far.</summary>
    Public Function Printed() As String
        SyncLock output
            Return output.ToString()
        End SyncLock
    End Function

    Public Function Query(ByVal sql As String) As DataTable
        Return TestSettings.Query(sql, Database)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        host.Kill()
        host.WaitForExit()
    End Sub
End Class
