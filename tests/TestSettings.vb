Imports System.Configuration
Imports System.IO

''' <summary>
''' Gives one test its own folder: every setting under data/ in the service's App.config is
''' pointed below it, the given "Key=Value" pairs are applied, the queue is emptied, and the file is put back on Dispose.
''' </summary>
Public Class TestSettings
    Implements IDisposable

    Public ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "lads-test-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly configFile As String = AppDomain.CurrentDomain.SetupInformation.ConfigurationFile
    Private ReadOnly original As String = File.ReadAllText(configFile)

    Public Sub New(ParamArray pairs() As String)
        Dim cfg = ConfigurationManager.OpenMappedExeConfiguration(New ExeConfigurationFileMap With {.ExeConfigFilename = configFile}, ConfigurationUserLevel.None)
        For Each setting As KeyValueConfigurationElement In cfg.AppSettings.Settings
            If setting.Value.StartsWith("data/") Then setting.Value = Path.Combine(Root, setting.Value)
        Next
        For Each pair In pairs
            cfg.AppSettings.Settings(pair.Split("="c)(0)).Value = pair.Substring(pair.IndexOf("="c) + 1)
        Next
        cfg.Save()
        ConfigurationManager.RefreshSection("appSettings")
        Query("DELETE FROM FileList; DELETE FROM ErrorLog")
    End Sub

    ''' <summary>Runs SQL on the queue's database beside the tests and returns the first table.</summary>
    Public Shared Function Query(ByVal sql As String) As DataTable
        Using connection As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "LADS.mdb"))
            Dim table As New DataTable()
            connection.Open()
            Call New Mono.Data.Sqlite.SqliteDataAdapter(sql, connection).Fill(table)
            Return table
        End Using
    End Function

    Public Function Folder(ByVal key As String) As String
        Return ConfigurationManager.AppSettings(key)
    End Function

    Public Function TraceFile(ByVal name As String) As String
        Return Path.Combine(Folder("LogDir"), "Unknown", Now.ToString("yyyyMMdd"), name)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        File.WriteAllText(configFile, original)
        ConfigurationManager.RefreshSection("appSettings")
    End Sub
End Class
