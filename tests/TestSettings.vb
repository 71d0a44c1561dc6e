Imports System.IO
Imports System.Xml

''' <summary>
''' Gives one test its own folder, which the service, the stand-in and a run by hand work in, and
''' settings: the service's App.config with the given "Key=Value" pairs applied. They are written
''' as LADS.exe.config in the folder, which mono-service reads there, and as System.Web.dll.config
''' beside the tests, which a new AppDomain reads once it makes a web-service client (Mono's
''' System.Web takes over the settings then). The queue beside the tests is emptied.
''' </summary>
Public Class TestSettings
    Implements IDisposable

    Public ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "lads-test-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly callerConfig As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "System.Web.dll.config")
    Private ReadOnly values As New Dictionary(Of String, String)

    Public Sub New(ParamArray pairs() As String)
        Dim config As New XmlDocument()
        config.Load(AppDomain.CurrentDomain.SetupInformation.ConfigurationFile)
        For Each pair In pairs
            values(pair.Split("="c)(0)) = pair.Substring(pair.IndexOf("="c) + 1)
        Next
        For Each setting As XmlElement In config.SelectNodes("/configuration/appSettings/add")
            Dim key = setting.GetAttribute("key")
            If Not values.ContainsKey(key) Then values(key) = setting.GetAttribute("value")
            setting.SetAttribute("value", values(key))
        Next
        Directory.CreateDirectory(Root)
        config.Save(Path.Combine(Root, "LADS.exe.config"))
        config.Save(callerConfig)
        Query("DELETE FROM FileList; DELETE FROM ErrorLog")
    End Sub

    ''' <summary>Runs SQL on a queue database, by default the one beside the tests, and returns the first table.</summary>
    Public Shared Function Query(ByVal sql As String, Optional ByVal database As String = Nothing) As DataTable
        Using connection As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & If(database, Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "LADS.mdb"))), command As New Mono.Data.Sqlite.SqliteCommand(sql, connection)
            Dim table As New DataTable()
            connection.Open()
            Call New Mono.Data.Sqlite.SqliteDataAdapter(command).Fill(table)
            Return table
        End Using
    End Function

    ''' <summary>The folder a setting names, below the test's folder.</summary>
    Public Function Folder(ByVal key As String) As String
        Return Path.Combine(Root, values(key))
    End Function

    Public Function TraceFile(ByVal name As String) As String
        Return Path.Combine(Folder("LogDir"), "Unknown", Now.ToString("yyyyMMdd"), name)
    End Function

    Public Function Trace() As String
        Return If(File.Exists(TraceFile("WW.TRC.txt")), File.ReadAllText(TraceFile("WW.TRC.txt")), "")
    End Function

    ''' <summary>Runs CoreLADS once by hand, as a caller does, in a new AppDomain with these settings.</summary>
    Public Sub RunByHand()
        Dim caller = AppDomain.CreateDomain("caller", Nothing, New AppDomainSetup With {.ApplicationBase = AppDomain.CurrentDomain.BaseDirectory, .ConfigurationFile = callerConfig})
        Dim workingFolder = Environment.CurrentDirectory
        Environment.CurrentDirectory = Root
        Try
            caller.DoCallBack(AddressOf StartByHand)
        Finally
            Environment.CurrentDirectory = workingFolder
            AppDomain.Unload(caller)
        End Try
    End Sub

    Private Shared Sub StartByHand()
        Call New CoreLADS.CoreLADS().StartMonitor(False)
    End Sub

    ''' <summary>Polls for up to 30 seconds.</summary>
    Public Shared Function WaitFor(ByVal condition As Func(Of Boolean)) As Boolean
        Dim deadline = Now.AddSeconds(30)
        Do Until condition()
            If Now > deadline Then Return False
            Threading.Thread.Sleep(200)
        Loop
        Return True
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        File.Delete(callerConfig)
        Directory.Delete(Root, True)
    End Sub
End Class
