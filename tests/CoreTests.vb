Imports System.IO
Imports CoreLADS
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class CoreTests

    <Fact>
    Public Sub UniqueNameAddsTheNextFreeNumberBeforeTheExtension()
        Using s As New TestSettings()
            Directory.CreateDirectory(s.Root)
            Dim name = Path.Combine(s.Root, "a.zip")
            Assert.Equal(name, New LADS_Fileinfo(name).UniqueName)
            File.WriteAllText(name, "")
            Assert.Equal(Path.Combine(s.Root, "a_1.zip"), New LADS_Fileinfo(name).UniqueName)
            File.WriteAllText(Path.Combine(s.Root, "a_1.zip"), "")
            Assert.Equal(Path.Combine(s.Root, "a_2.zip"), New LADS_Fileinfo(name).UniqueName)
        End Using
    End Sub

    <Fact>
    Public Sub TracerWritesTheDaysFilesUnderLogDirWithOneHeader()
        Using s As New TestSettings()
            Tracer.Trace("first entry", False)
            Tracer.Trace("second entry", False)
            Tracer.Trace("unpack entry", False, "Unpack")

            Dim trc = File.ReadAllText(s.TraceFile("WW.TRC.txt"))
            Assert.Single(Split(trc, "Trace Log ").Skip(1))
            Assert.Contains("~ first entry", trc)
            Assert.Contains("~ second entry", trc)
            Assert.DoesNotContain("unpack entry", trc)
            Assert.Contains("~ unpack entry", File.ReadAllText(s.TraceFile("WW.Unpack.txt")))
        End Using
    End Sub
End Class
