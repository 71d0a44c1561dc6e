Imports System.IO
Imports CoreLADS
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class CoreTests

    <Fact>
    Public Sub UniqueNameAddsTheNextFreeNumberBeforeTheExtension()
        Using s As New TestSettings()
            Dim name = Path.Combine(s.Root, "a.zip")
            ' With no file of that name, UniqueName returns the name unchanged. Each taken name
            ' pushes the number on: with a.zip present it gives a_1.zip, and with a_1.zip present
            ' too it gives a_2.zip.
            Assert.Equal(name, New LADS_Fileinfo(name).UniqueName)
            File.WriteAllText(name, "")
            Assert.Equal(Path.Combine(s.Root, "a_1.zip"), New LADS_Fileinfo(name).UniqueName)
            File.WriteAllText(Path.Combine(s.Root, "a_1.zip"), "")
            Assert.Equal(Path.Combine(s.Root, "a_2.zip"), New LADS_Fileinfo(name).UniqueName)
            File.WriteAllText(Path.Combine(s.Root, "b"), "")
            ' A name without an extension gets the number at its end, so b becomes b_1.
            Assert.Equal(Path.Combine(s.Root, "b_1"), New LADS_Fileinfo(Path.Combine(s.Root, "b")).UniqueName)
        End Using
    End Sub

    <Fact>
    Public Sub TracerWritesTheDaysFilesUnderLogDirWithOneHeader()
        ' The day's folder is LogDir, then Unknown, then today's date as yyyyMMdd, the same path
        ' TestSettings.TraceFile builds. The file is deleted first so that the header check below
        ' counts only this test's writes.
        Dim day = Path.Combine(Path.GetFullPath(Configuration.ConfigurationManager.AppSettings("LogDir")), "Unknown", Now.ToString("yyyyMMdd"))
        File.Delete(Path.Combine(day, "WW.TRC.txt"))
        Dim mark = Guid.NewGuid().ToString("N")
        Tracer.Trace("first " & mark, False)
        Tracer.Trace("second " & mark, False)
        Tracer.Trace("unpack " & mark, False, "Unpack")

        Dim trc = File.ReadAllText(Path.Combine(day, "WW.TRC.txt"))
        ' Text before the first "Trace Log " is dropped, so one remaining piece means the two
        ' writes shared a single header.
        Assert.Single(Split(trc, "Trace Log ").Skip(1))
        Assert.Contains("~ first " & mark, trc)
        Assert.Contains("~ second " & mark, trc)
        ' A third argument sends the line to WW.<name>.txt instead of WW.TRC.txt.
        Assert.DoesNotContain("unpack " & mark, trc)
        Assert.Contains("~ unpack " & mark, File.ReadAllText(Path.Combine(day, "WW.Unpack.txt")))
    End Sub
End Class
