Imports System.IO
Imports Xunit

Public Class UploadTests

    <Fact>
    Public Sub AFileDroppedInAWatchedFolderIsSentWithItsTypeAndMovedToProcessed()
        Using s As New TestSettings(), whirlWind As New StandIn(s), service As New LadsService(s)
            Dim folders = {("StorageFolder.StatusUpdates", "StatusUpdate"), ("StorageFolder.PaymentRequests", "PaymentRequest"),
                           ("StorageFolder.NewApplications", "NewApplications"), ("StorageFolder.OtherRequests", "OtherRequests")}
            ' A processed a.xml already in StatusUpdates forces the new file there to be renamed
            ' a_1.xml when it is moved.
            File.WriteAllText(Path.Combine(s.Folder("StorageFolder.StatusUpdates"), "processed", "a.xml"), "sent before")
            For Each folder In folders
                File.WriteAllText(Path.Combine(s.Folder(folder.Item1), "a.xml"), folder.Item2)
            Next

            For Each folder In folders
                ' Only StatusUpdates has an earlier file, so only there is the moved file
                ' numbered.
                Dim processed = Path.Combine(s.Folder(folder.Item1), "processed", If(folder.Item2 = "StatusUpdate", "a_1.xml", "a.xml"))
                Assert.True(TestSettings.WaitFor(Function() File.Exists(processed)), processed)
                ' Each body is the type name written above, so an upload filed under the wrong
                ' type would show a different body.
                Assert.Equal(folder.Item2, File.ReadAllText(whirlWind.Received(folder.Item2, "a.xml")))
                Assert.Equal(folder.Item2, File.ReadAllText(processed))
                Assert.False(File.Exists(Path.Combine(s.Folder(folder.Item1), "a.xml")))
            Next
            ' The earlier processed file is not overwritten.
            Assert.Equal("sent before", File.ReadAllText(Path.Combine(s.Folder("StorageFolder.StatusUpdates"), "processed", "a.xml")))
            Assert.Contains("Uploaded Successfully", s.Trace())
            ' The monitor runs once: a second start would watch every folder twice.
            Assert.Single(Split(s.Trace(), "In service mode").Skip(1))
        End Using
    End Sub

    <Fact>
    Public Sub ARunByHandSendsTheFilesAlreadyWaiting()
        ' No service runs here; RunByHand starts CoreLADS once in a new AppDomain that uses this
        ' test's folder and settings.
        Using s As New TestSettings(), whirlWind As New StandIn(s)
            Directory.CreateDirectory(s.Folder("StorageFolder.PaymentRequests"))
            File.WriteAllText(Path.Combine(s.Folder("StorageFolder.PaymentRequests"), "waiting.xml"), "pay")
            ' The call returns when the manual run ends, so the file must already be sent and
            ' moved by then.
            s.RunByHand()
            Assert.Equal("pay", File.ReadAllText(whirlWind.Received("PaymentRequest", "waiting.xml")))
            Assert.True(File.Exists(Path.Combine(s.Folder("StorageFolder.PaymentRequests"), "processed", "waiting.xml")))
            Assert.Contains("Run completed in manual mode", s.Trace())
        End Using
    End Sub

    <Fact>
    Public Sub AWrongPasswordLeavesTheFileAndTracesTheLoginError()
        ' A wrong password makes the login fail before any upload.
        Using s As New TestSettings("CFG.Password=wrong"), whirlWind As New StandIn(s)
            Dim waiting = Path.Combine(s.Folder("StorageFolder.StatusUpdates"), "refused.xml")
            Directory.CreateDirectory(s.Folder("StorageFolder.StatusUpdates"))
            File.WriteAllText(waiting, "status")
            s.RunByHand()
            Assert.True(File.Exists(waiting))
            Assert.False(Directory.Exists(Path.Combine(whirlWind.Folder, "received")))
            Assert.Contains("Login Error : Unknown user name or wrong password", s.Trace())
            ' The upload is still attempted after the failed login and fails with a token error
            ' that names the file.
            Assert.Contains("Error ( File:" & waiting & " ): The token was not issued as valid by this service", s.Trace())
        End Using
    End Sub
End Class
