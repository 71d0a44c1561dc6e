Imports System.IO
Imports ICSharpCode.SharpZipLib.Zip
Imports Xunit

Public Class DownloadTests

    ''' <summary>Makes a DZA package: dza.xml listing one document per name, and the documents.</summary>
    Private Shared Sub MakePackage(ByVal packagePath As String, ByVal submission As String, ParamArray entries() As String)
        ' Document numbers count from 1 in entry order, while sheet is always 2 and revision
        ' always 3. With renaming on, the first entry plan.pdf becomes 1_2_3_plan.pdf and the
        ' second, notes.txt, becomes 2_2_3_notes.txt.
        Dim documents = String.Concat(entries.Select(Function(name, i) "<PhysicalDocuments><DocNo>" & i + 1 & "</DocNo><SheetNo>2</SheetNo><RevNo>3</RevNo><FileName>" & name & "</FileName></PhysicalDocuments>"))
        ' The application number is APP- followed by the submission, so with SubLocation set to
        ' APPNO, submission S3 is stored under the folder APP-S3.
        MakeZip(packagePath, "<zip-password>", "<DZA><SUBMISSIONID>" & submission & "</SUBMISSIONID><APPNO>APP-" & submission & "</APPNO>" & documents & "</DZA>", entries)
    End Sub

    Private Shared Sub MakeZip(ByVal packagePath As String, ByVal password As String, ByVal dzaXml As String, ParamArray entries() As String)
        Directory.CreateDirectory(Path.GetDirectoryName(packagePath))
        Using zip As New ZipOutputStream(File.Create(packagePath))
            zip.Password = password
            ' dza.xml always goes first, followed by one entry per name, written exactly as given
            ' even when the name climbs out with ../.
            For Each entry In {"dza.xml"}.Concat(entries)
                zip.PutNextEntry(New ZipEntry(entry))
                ' Each document's body is "content of " plus its entry name, which lets the tests
                ' check which entry landed where.
                Dim content = Text.Encoding.UTF8.GetBytes(If(entry = "dza.xml", dzaXml, "content of " & entry))
                zip.Write(content, 0, content.Length)
            Next
        End Using
    End Sub

    Private Shared Function ReceivedLogs(ByVal whirlWind As StandIn, ByVal pattern As String) As String()
        Dim folder = Path.Combine(whirlWind.Folder, "received", "OtherRequests")
        ' An empty array is returned while the folder does not exist yet, so polling does not
        ' throw.
        Return If(Directory.Exists(folder), Directory.GetFiles(folder, pattern), {})
    End Function

    <Fact>
    Public Sub ATimerTickDownloadsUnpacksAndSendsTheUnpackLog()
        ' A short LADSDownloadInterval lets the timer fire several times within WaitFor's 30
        ' second limit.
        Using s As New TestSettings("LADSDownloadInterval=0.02"), whirlWind As New StandIn(s)
            MakePackage(Path.Combine(whirlWind.Folder, "outbox", "Apps", "pkg.dza"), "S1", "plan.pdf", "notes.txt")
            Using service As New LadsService(s)
                Dim storage = Path.Combine(s.Folder("StorageFolder.RootLocation"), "S1")
                Assert.True(TestSettings.WaitFor(Function() ReceivedLogs(whirlWind, "WW.Unpack_*.txt").Length > 0), s.Trace())

                Assert.Equal("content of plan.pdf", File.ReadAllText(Path.Combine(storage, "1_2_3_plan.pdf")))
                Assert.Equal("content of notes.txt", File.ReadAllText(Path.Combine(storage, "2_2_3_notes.txt")))
                Assert.True(File.Exists(Path.Combine(storage, "dza.xml")))
                ' The temporary unpack folder is empty again once unpacking has succeeded.
                Assert.Empty(Directory.GetFileSystemEntries(s.Folder("StorageFolder.UnpackedTempLocation")))
                ' The package is kept both in the local download queue under its purpose and in
                ' DataSpaceInbound.
                Assert.True(File.Exists(Path.Combine(s.Folder("StorageFolder.LocalDownloadQ"), "Apps", "pkg.dza")))
                Assert.True(File.Exists(Path.Combine(s.Folder("StorageFolder.DataSpaceInbound"), "pkg.dza")))
                ' Exactly one Apps_*.xml file under Processed shows that the downloaded list was
                ' saved once.
                Assert.Single(Directory.GetFiles(Path.Combine(s.Folder("StorageFolder.LocalDownloadQ"), "Processed"), "Apps_*.xml"))
                Dim row = service.Query("SELECT Purpose, Downloaded, Unpacked, ErrorCount FROM FileList WHERE FileName = 'pkg.dza'").Rows(0)
                Assert.Equal({"Apps", "True", "True", "0"}, row.ItemArray.Select(Function(v) v.ToString()))
                Assert.Contains("Downloaded list: ", s.Trace())
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub PackagesDownloadedButNotUnpackedAreUnpackedAtStartPastOnesThatFail()
        ' No interval is set and nothing is awaited after start, so these packages are expected to
        ' be unpacked before the trace shows that LADS started.
        Using s As New TestSettings(), whirlWind As New StandIn(s)
            Dim inbound = s.Folder("StorageFolder.DataSpaceInbound")
            ' Each bad package fails in its own way: a different zip password, no submission ID
            ' beside a long application number, a document without DocNo, a submission that climbs
            ' out with ../S9, and a target file that already exists.
            MakeZip(Path.Combine(inbound, "wrongpassword.dza"), "not the password", "<DZA/>", "plan.pdf")
            MakeZip(Path.Combine(inbound, "nosubmission.dza"), "<zip-password>", "<DZA><APPNO>" & New String("x"c, 1000) & "</APPNO></DZA>")
            MakeZip(Path.Combine(inbound, "nodocno.dza"), "<zip-password>", "<DZA><SUBMISSIONID>S7</SUBMISSIONID><PhysicalDocuments><FileName>plan.pdf</FileName></PhysicalDocuments></DZA>", "plan.pdf")
            MakePackage(Path.Combine(inbound, "outside.dza"), "../S9", "plan.pdf")
            MakePackage(Path.Combine(inbound, "stored.dza"), "S6", "plan.pdf")
            Directory.CreateDirectory(Path.Combine(s.Folder("StorageFolder.RootLocation"), "S6"))
            File.WriteAllText(Path.Combine(s.Folder("StorageFolder.RootLocation"), "S6", "1_2_3_plan.pdf"), "stored before")
            MakePackage(Path.Combine(inbound, "good.dza"), "S5", "plan.pdf")
            ' Rows are inserted with Downloaded set and Unpacked unset, which marks them as
            ' waiting to be unpacked. IDs follow insert order, and the ORDER BY ID below relies on
            ' that.
            TestSettings.Query("INSERT INTO FileList(FileName, Purpose, Downloaded) VALUES('wrongpassword.dza', 'Apps', 1), ('nosubmission.dza', 'Apps', 1), ('nodocno.dza', 'Apps', 1), ('outside.dza', 'Apps', 1), ('stored.dza', 'Apps', 1), ('good.dza', 'Apps', 1)")
            Using service As New LadsService(s)
                Assert.Equal("content of plan.pdf", File.ReadAllText(Path.Combine(s.Folder("StorageFolder.RootLocation"), "S5", "1_2_3_plan.pdf")))
                Dim rows = service.Query("SELECT FileName, Unpacked, ErrorCount FROM FileList ORDER BY ID").Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r.ItemArray))
                ' The five bad packages get one error each and the last one gets none, so a
                ' failure does not stop later packages from being unpacked.
                Assert.Equal({"wrongpassword.dza False 1", "nosubmission.dza False 1", "nodocno.dza False 1", "outside.dza False 1", "stored.dza False 1", "good.dza True 0"}, rows)
                ' Nothing is created under the data folder for the ../S9 submission.
                Assert.False(Directory.Exists(Path.Combine(s.Root, "data", "S9")))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub WithoutRenamingDocumentsKeepTheirNamesUnderSubLocationAndThePackageIsRemoved()
        ' RenameFiles off keeps the listed document names, SubLocation=APPNO names the target
        ' folder after the application number, and RemoveDZA deletes the package once it is
        ' unpacked.
        Using s As New TestSettings("StorageFolder.RenameFiles=False", "StorageFolder.SubLocation=APPNO", "StorageFolder.RemoveDZA=True"), whirlWind As New StandIn(s)
            Dim package = Path.Combine(s.Folder("StorageFolder.DataSpaceInbound"), "earlier.dza")
            MakePackage(package, "S3", "plan.pdf")
            ' This package lists ../kept.txt without holding any such entry, and the existing
            ' data/kept.txt must come through unchanged.
            MakeZip(Path.Combine(s.Folder("StorageFolder.DataSpaceInbound"), "listsoutside.dza"), "<zip-password>", "<DZA><APPNO>S8</APPNO><PhysicalDocuments><FileName>../kept.txt</FileName></PhysicalDocuments></DZA>")
            File.WriteAllText(Path.Combine(s.Root, "data", "kept.txt"), "kept")
            TestSettings.Query("INSERT INTO FileList(FileName, Purpose, Downloaded) VALUES('earlier.dza', 'Apps', 1), ('listsoutside.dza', 'Apps', 1)")
            Using service As New LadsService(s)
                Assert.Equal("content of plan.pdf", File.ReadAllText(Path.Combine(s.Folder("StorageFolder.RootLocation"), "APP-S3", "plan.pdf")))
                Assert.False(File.Exists(package))
                Assert.Equal("kept", File.ReadAllText(Path.Combine(s.Root, "data", "kept.txt")))
                ' No loose files are left directly in the storage root; only the APP-S3 folder
                ' remains there.
                Assert.Empty(Directory.GetFiles(s.Folder("StorageFolder.RootLocation")))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub AnEntryOutsideTheUnpackFolderOrAnUndeliverableFileCountsAnErrorAndSendsTheErrorLog()
        Using s As New TestSettings("LADSDownloadInterval=0.02"), whirlWind As New StandIn(s)
            ' Extracted as named, ../outside.txt would land one level above the unpack folder.
            MakePackage(Path.Combine(whirlWind.Folder, "outbox", "Apps", "evil.dza"), "S4", "../outside.txt")
            ' This queued row has no package behind it, so its download fails and counts an error.
            TestSettings.Query("INSERT INTO FileList(FileName, Purpose) VALUES('missing.dza', 'Apps')")
            Using service As New LadsService(s)
                Assert.True(TestSettings.WaitFor(Function() ReceivedLogs(whirlWind, "WW.ErrorLog_*.txt").Length > 0 AndAlso
                                                         service.Query("SELECT * FROM FileList WHERE ErrorCount > 0").Rows.Count = 2), s.Trace())

                Assert.False(File.Exists(Path.Combine(s.Folder("StorageFolder.UnpackedTempLocation"), "..", "outside.txt")))
                Dim logged = service.Query("SELECT Message FROM ErrorLog").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString()).ToList()
                Assert.Contains(logged, Function(m) m.StartsWith("../outside.txt resolves outside"))
                Assert.Contains(logged, Function(m) m.StartsWith("No file missing.dza"))
                Dim errorLog = File.ReadAllText(s.TraceFile("WW.ErrorLog.txt"))
                ' The message names the unpack folder relative to the test's folder, as
                ' data/Unpacked.
                Assert.Contains("../outside.txt resolves outside data/Unpacked", errorLog)
                Assert.Contains("No file missing.dza has been listed for download", errorLog)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub FailedCyclesAndUploadsStepUpTheWaitToOneHourThenFiveHours()
        Using s As New TestSettings("LADSDownloadInterval=0.01"), service As New LadsService(s)
            ' After this step the timer waits an hour, so the five further increments can only
            ' come from the five status files below, each failing to upload.
            Assert.True(TestSettings.WaitFor(Function() s.Trace().Contains("Retry counter incremented to 6 and retry interval increased to 1 hour")), s.Trace())
            For i = 1 To 5
                File.WriteAllText(Path.Combine(s.Folder("StorageFolder.StatusUpdates"), i & ".xml"), "status")
            Next
            Assert.True(TestSettings.WaitFor(Function() s.Trace().Contains("Retry counter incremented to 11 and retry interval increased to 5 hours")), s.Trace())
            ' Failed uploads leave their files in place.
            Assert.Equal(5, Directory.GetFiles(s.Folder("StorageFolder.StatusUpdates")).Length)
        End Using
    End Sub

    <Fact>
    Public Sub AGoodCycleResetsTheRetryCounterAndTheInterval()
        Using s As New TestSettings("LADSDownloadInterval=0.02"), service As New LadsService(s)
            Assert.True(TestSettings.WaitFor(Function() s.Trace().Contains("Retry counter incremented to 1")), s.Trace())
            Using whirlWind As New StandIn(s)
                Assert.True(TestSettings.WaitFor(Function() s.Trace().Contains("Resetting Retry counter")), s.Trace())
                Dim ticks = Split(s.Trace(), "Timer interval elapsed").Length
                ' A further tick soon after the reset shows that the wait went back from the
                ' stepped-up interval to the short configured one.
                Assert.True(TestSettings.WaitFor(Function() Split(s.Trace(), "Timer interval elapsed").Length > ticks), s.Trace())
            End Using
            ' A restarted WhirlWind knows no earlier token: after the failed cycle, LADS logs in again.
            Using whirlWind As New StandIn(s)
                Assert.True(TestSettings.WaitFor(Function() Split(s.Trace(), "Resetting Retry counter").Length > 2), s.Trace())
            End Using
        End Using
    End Sub
End Class
