Imports System.IO
Imports CoreLADS
Imports Xunit

''' <summary>
''' Each test works against the queue database beside the tests, which TestSettings empties of
''' FileList and ErrorLog rows. Each test also checks that the AccessDB calls leave no more file
''' descriptors open on that database than before the test.
''' </summary>
Public Class AccessDBTests

    ''' <summary>
    ''' Stores a one-row file list through AccessDB.StoreDownloads, then reads back the ID the queue
    ''' gave the row, looked up by file name. Row 0 is taken, so this throws if no row with that
    ''' name was stored.
    ''' </summary>
    Private Shared Function StoreOne(ByVal fileName As String) As Integer
        Dim list As New DataSet()
        Dim table = list.Tables.Add("file")
        For Each column In {"filename", "Filesize", "CreatedDate", "Purpose"}
            table.Columns.Add(column)
        Next
        table.Rows.Add(fileName, "12", "2026-12-15T10:00:00", "Apps")
        AccessDB.StoreDownloads(list)
        Return CInt(TestSettings.Query("SELECT ID FROM FileList WHERE FileName = '" & fileName & "'").Rows(0)(0))
    End Function

    ''' <summary>How many files this process holds open on the queue beside the tests.</summary>
    Private Shared Function OpenHandles() As Integer
        Dim database = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "LADS.mdb")
        ' Counts the entries under /proc/self/fd whose link target is the database path, so this
        ' works only where procfs exists. A connection left open shows as a count higher than the
        ' one taken at the start of a test.
        Return Directory.GetFiles("/proc/self/fd").Count(Function(fd) Mono.Unix.UnixPath.TryReadLink(fd) = database)
    End Function

    Private Shared Function Listed(ByVal queue As DataSet, ByVal id As Integer) As Boolean
        ' True only when exactly one queue row has this ID; a row that is not listed gives zero
        ' matches.
        Return queue.Tables(0).Select("ID = " & id).Length = 1
    End Function

    <Fact>
    Public Sub AStoredFileIsQueuedUntilDownloadedOrTenErrors()
        Using New TestSettings()
            Dim heldBefore = OpenHandles()
            Dim downloaded = StoreOne("a.dza")
            Dim failing = StoreOne("b.dza")
            ' The fields are compared as strings, so a freshly stored file reads back as "False",
            ' "False" and "0".
            Dim row = AccessDB.ProcessDownloads().Tables(0).Select("ID = " & downloaded)(0)
            Assert.Equal({"a.dza", "Apps", "False", "False", "0"}, {row("FileName"), row("Purpose"), row("Downloaded"), row("Unpacked"), row("ErrorCount")}.Select(Function(v) v.ToString()))

            AccessDB.UpdateDownload(downloaded)
            Assert.False(Listed(AccessDB.ProcessDownloads(), downloaded))

            ' Nine errors keep the file in the download queue and the tenth below removes it, so
            ' the cut-off lies between 9 and 10.
            For i = 1 To 9
                AccessDB.UpdateErrorCount(failing)
            Next
            Assert.True(Listed(AccessDB.ProcessDownloads(), failing))
            AccessDB.UpdateErrorCount(failing)
            Assert.False(Listed(AccessDB.ProcessDownloads(), failing))
            Assert.Equal(heldBefore, OpenHandles())
        End Using
    End Sub

    <Fact>
    Public Sub ADownloadedFileWaitsForUnpackingUntilUnpacked()
        Using New TestSettings()
            Dim heldBefore = OpenHandles()
            Dim id = StoreOne("a.dza")
            ' A stored file is offered for unpacking only after UpdateDownload, and it drops out
            ' again after UpdateUnpacked.
            Assert.False(Listed(AccessDB.ProcessDownloadedApps(), id))
            AccessDB.UpdateDownload(id)
            Assert.True(Listed(AccessDB.ProcessDownloadedApps(), id))
            AccessDB.UpdateUnpacked(id)
            Assert.False(Listed(AccessDB.ProcessDownloadedApps(), id))
            Assert.Equal(heldBefore, OpenHandles())
        End Using
    End Sub

    <Fact>
    Public Sub StoreErrorDetailsLogsTheCountAsItStandsAndRaisesErrorEvent()
        Using New TestSettings()
            Dim heldBefore = OpenHandles()
            Dim id = StoreOne("a.dza")
            ' The flag is cleared first, so the assertion below shows that StoreErrorDetails set
            ' it.
            AccessDB.ErrorEvent = False
            AccessDB.UpdateErrorCount(id)
            AccessDB.UpdateErrorCount(id)
            AccessDB.StoreErrorDetails(id, "could not unpack")

            Dim logged = TestSettings.Query("SELECT FileID, ErrorCount, Message FROM ErrorLog").Rows
            Assert.Single(logged)
            ' The log row carries the count as it stood at the call, 2 after two increments.
            Assert.Equal({id.ToString(), "2", "could not unpack"}, logged(0).ItemArray.Select(Function(v) v.ToString()))
            Assert.True(AccessDB.ErrorEvent)
            Assert.Equal(heldBefore, OpenHandles())
        End Using
    End Sub
End Class
