Imports Xunit

Public Class RestartTests

    Private Shared Function Count(ByVal text As String, ByVal part As String) As Integer
        ' Counts how often part occurs in text: the number of pieces from Split, less one.
        Return Split(text, part).Length - 1
    End Function

    <Fact>
    Public Sub TheRestartTimerWaitsWhileBusyAndAsksTheRestarterOnceWhenIdle()
        Const Asked = "asked to start QUARORO-LADS BC Restarter"
        Dim restart = {"RestartService=True", "TimerWait=minutes", "RestartInterval=0.02"}

        ' Without WhirlWind the start ends at the failed login, and the status stays busy.
        Using s As New TestSettings(restart), service As New LadsService(s)
            Assert.True(TestSettings.WaitFor(Function() s.Trace().Contains("Can't restart service as system is currently Unable to login")), s.Trace())
            ' The sleep spans many restart intervals, so a single "Restarting starting service"
            ' line shows that the busy timer did not retry.
            Threading.Thread.Sleep(4000)
            Assert.Equal(1, Count(s.Trace(), "Restarting starting service"))
            Assert.DoesNotContain(Asked, service.Printed())
        End Using

        Using s As New TestSettings(restart), whirlWind As New StandIn(s), service As New LadsService(s)
            Assert.True(TestSettings.WaitFor(Function() s.Trace().Contains("Restarting service as system is currently Idle")), s.Trace())
            Assert.True(TestSettings.WaitFor(Function() service.Printed().Contains(Asked)), service.Printed())
            Threading.Thread.Sleep(3000)
            ' Three more seconds pass without a second request, so the restarter is asked only
            ' once.
            Assert.Equal(1, Count(service.Printed(), Asked))
        End Using
    End Sub
End Class
