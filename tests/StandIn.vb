Imports System.IO

''' <summary>Runs the WhirlWind stand-in, from beside the tests, in a test's folder until Dispose.</summary>
Public Class StandIn
    Implements IDisposable

    Public ReadOnly Folder As String
    Private ReadOnly server As Process

    Public Sub New(ByVal settings As TestSettings)
        Folder = Path.Combine(settings.Root, "data", "WhirlWind")
        server = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "WhirlWind.exe") & """") With {
            .WorkingDirectory = settings.Root, .UseShellExecute = False, .RedirectStandardOutput = True})
        ' It prints one line once it listens.
        server.StandardOutput.ReadLine()
    End Sub

    Public Function Received(ByVal fileType As String, ByVal name As String) As String
        Return Path.Combine(Folder, "received", fileType, name)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        server.Kill()
        server.WaitForExit()
    End Sub
End Class
