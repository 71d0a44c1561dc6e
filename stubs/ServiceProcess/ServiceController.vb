' Stand-in for the Windows service manager's ServiceController, whose Start Mono does not
' implement (it throws NotImplementedException), and for the restarter service it would start,
' which is another program. It holds only what Service1 calls: Start prints that the named service
' was asked to start, which mono-service --no-daemon shows, and Dispose has no handle to release.
' It is compiled into LADS only when the build is not on Windows; Visual Basic then takes it
' before the framework's class.

Namespace Global.System.ServiceProcess

    Friend Class ServiceController
        Implements IDisposable

        Private ReadOnly serviceName As String

        Public Sub New(ByVal name As String)
            serviceName = name
        End Sub

        Public Sub Start()
            Console.WriteLine("Service manager stand-in: asked to start " & serviceName)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace
