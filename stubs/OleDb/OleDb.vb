' Stand-in for the Jet OLE DB provider (System.Data.OleDb), which Mono does not implement.
' It holds only what AccessDB.vb calls and hands the work on to SQLite through Mono.Data.Sqlite:
' the connection opens the file named by Data Source, and ? markers are bound by position, with
' parameter names ignored, as OleDb does. It is compiled into CoreLADS only when the build is
' not on Windows; Visual Basic then takes these classes before the framework's.

Namespace Global.System.Data.OleDb

    Friend Class OleDbConnection
        Friend ReadOnly Sqlite As Global.Mono.Data.Sqlite.SqliteConnection

        Public Sub New(ByVal connectionString As String)
            Dim builder As New Common.DbConnectionStringBuilder()
            builder.ConnectionString = connectionString
            ' Like Jet, Open fails when the database file is missing rather than making a new one.
            Sqlite = New Global.Mono.Data.Sqlite.SqliteConnection("Data Source=" & CStr(builder("Data Source")) & ";FailIfMissing=True")
        End Sub

        Public Sub Open()
            Sqlite.Open()
        End Sub

        Public Sub Close()
            Sqlite.Close()
        End Sub
    End Class

    Friend Class OleDbParameter
        Public Property ParameterName As String
        Public Property DbType As DbType
        Public Property Value As Object
    End Class

    Friend Class OleDbParameterCollection
        Inherits Collections.Generic.List(Of OleDbParameter)

        Public Shadows Function Add(ByVal parameter As OleDbParameter) As OleDbParameter
            MyBase.Add(parameter)
            Return parameter
        End Function

        Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As OleDbParameter
            Return Add(New OleDbParameter With {.ParameterName = parameterName, .Value = value})
        End Function
    End Class

    Friend Class OleDbCommand
        Private ReadOnly commandText As String

        Public Property CommandType As CommandType = CommandType.Text
        Public Property Connection As OleDbConnection
        Public ReadOnly Property Parameters As New OleDbParameterCollection()

        Public Sub New(ByVal commandText As String, ByVal connection As OleDbConnection)
            Me.commandText = commandText
            Me.Connection = connection
        End Sub

        Public Function ExecuteNonQuery() As Integer
            Using command = ToSqlite()
                Return command.ExecuteNonQuery()
            End Using
        End Function

        ''' <summary>The same SQL on the SQLite connection, each parameter bound by its position.</summary>
        Friend Function ToSqlite() As Global.Mono.Data.Sqlite.SqliteCommand
            Dim command As New Global.Mono.Data.Sqlite.SqliteCommand(commandText, Connection.Sqlite)
            For Each parameter In Parameters
                command.Parameters.Add(New Global.Mono.Data.Sqlite.SqliteParameter() With {.Value = parameter.Value})
            Next
            Return command
        End Function
    End Class

    Friend Class OleDbDataAdapter
        Public ReadOnly Property SelectCommand As OleDbCommand

        Public Sub New(ByVal selectCommandText As String, ByVal selectConnection As OleDbConnection)
            SelectCommand = New OleDbCommand(selectCommandText, selectConnection)
        End Sub

        Public Function Fill(ByVal dataSet As DataSet) As Integer
            Using command = SelectCommand.ToSqlite(), adapter As New Global.Mono.Data.Sqlite.SqliteDataAdapter(command)
                Return adapter.Fill(dataSet)
            End Using
        End Function
    End Class

End Namespace
