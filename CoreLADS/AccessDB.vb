' Reads and updates a Jet database, LADS.mdb in the application's base directory, that tracks
' files in a FileList table and records failures in an ErrorLog table. Every method opens its own
' connection through connect and closes it through its command or adapter once its one statement
' has run. The FileList flags form a pipeline: ProcessDownloads lists rows not yet downloaded,
' UpdateDownload marks one downloaded, ProcessDownloadedApps then lists downloaded rows not yet
' unpacked, and UpdateUnpacked marks those. Failed statements are passed to ProcessActivity and
' written to the tracer's ErrorLog file instead of being rethrown.
Option Explicit On

#Region " Imports"
Imports System.Data.OleDb
Imports System.IO
Imports Microsoft.VisualBasic

#End Region

Module AccessDB

    ''' <summary>
    ''' Set to True by StoreErrorDetails; nothing in this module sets it back to False.
    ''' </summary>
    Public ErrorEvent As Boolean = False

    ''' <summary>
    ''' Returns a connection that is already open; the caller owns it and must close it, which each
    ''' method here does through cmd.Connection or SelectCommand.Connection.
    ''' </summary>
    Public Function connect() As OleDbConnection

        Dim strConnection As String
        Dim thisConnection As OleDbConnection

        Dim LADS_File As String

        LADS_File = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "LADS.mdb")

        strConnection = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & LADS_File & ";Persist Security Info=False;"


        thisConnection = New OleDbConnection(strConnection)

        thisConnection.Open()

        Return thisConnection

    End Function
    Public Sub StoreDownloads(ByVal ds As DataSet)

        Dim row As DataRow
        For Each row In ds.Tables(0).Rows

            Dim cmd As OleDbCommand

            ' A new connection is opened for every row and closed after its insert, so a failed
            ' insert is logged and the loop goes on to the next row.
            cmd = New OleDbCommand("INSERT INTO FileList(FileName, Filesize, CreatedDate, Purpose) VALUES(?,?,?,?)", connect)
            Dim coreFileName As OleDbParameter = New OleDbParameter
            Dim coreFilesize As OleDbParameter = New OleDbParameter
            Dim coreCreatedDate As OleDbParameter = New OleDbParameter
            Dim corePurpose As OleDbParameter = New OleDbParameter


            ' OleDb binds each ? placeholder by position, not by ParameterName, so the four
            ' parameters must be added in the same order as the column list.
            cmd.CommandType = CommandType.Text
            coreFileName.ParameterName = "FileName"
            coreFileName.DbType = DbType.String
            coreFileName.Value = row("filename")
            cmd.Parameters.Add(coreFileName)

            coreFilesize.ParameterName = "Filesize"
            coreFilesize.DbType = DbType.String
            coreFilesize.Value = row("Filesize")
            cmd.Parameters.Add(coreFilesize)

            coreCreatedDate.ParameterName = "CreatedDate"
            coreCreatedDate.DbType = DbType.String
            coreCreatedDate.Value = row("CreatedDate")
            cmd.Parameters.Add(coreCreatedDate)

            corePurpose.ParameterName = "Purpose"
            corePurpose.DbType = DbType.String
            corePurpose.Value = row("Purpose")
            cmd.Parameters.Add(corePurpose)

            Try
                cmd.ExecuteNonQuery()

            Catch ex As Exception
                ProcessActivity(ex.Message)

            End Try

            cmd.Connection.Close()

        Next
    End Sub

    Public Function ProcessDownloads() As DataSet
        ' Only rows with fewer than ten failures are returned. For example, a row at ErrorCount 9
        ' is still listed, but one more UpdateErrorCount call makes it 10 and it drops out of this
        ' query and out of ProcessDownloadedApps.
        Dim das As New OleDbDataAdapter("select * from FileList where downloaded = 0 and errorcount < 10", connect)
        Dim ds As New DataSet()
        das.Fill(ds)
        das.SelectCommand.Connection.Close()

        Return ds
    End Function

    Public Function ProcessDownloadedApps() As DataSet
        ' Second stage: picks up rows that UpdateDownload has flagged but UpdateUnpacked has not,
        ' using the same ten-failure cutoff.
        Dim das As New OleDbDataAdapter("select * from FileList where (unpacked = False and downloaded = True and ErrorCount < 10)", connect)
        Dim ds As New DataSet()
        das.Fill(ds)
        das.SelectCommand.Connection.Close()
        Return ds
    End Function

    Public Sub UpdateDownload(ByVal FileID As Int32)

        Dim cmd As OleDbCommand

        ' The name given to AddWithValue is not used for binding; the single ? takes FileID.
        cmd = New OleDbCommand("UPDATE FileList SET Downloaded = 1 where ID=?", connect)
        cmd.Parameters.AddWithValue("ID", FileID)
        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            ProcessActivity(ex.Message)

        End Try
        cmd.Connection.Close()
    End Sub

    Public Sub UpdateUnpacked(ByVal FileID As Int32)

        Dim cmd As OleDbCommand

        cmd = New OleDbCommand("UPDATE FileList SET Unpacked = 1 where ID=?", connect)
        cmd.Parameters.AddWithValue("ID", FileID)
        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            ProcessActivity(ex.Message)

        End Try

        cmd.Connection.Close()
    End Sub

    Public Sub UpdateErrorCount(ByVal FileID As Int32)

        Dim cmd As OleDbCommand

        ' The increment happens inside the database, so no read is needed first; StoreErrorDetails
        ' copies whatever the count is at the moment it runs.
        cmd = New OleDbCommand("UPDATE FileList SET ErrorCount = (ErrorCount+1) where ID=?", connect)
        cmd.Parameters.AddWithValue("ID", FileID)
        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            ProcessActivity(ex.Message)

        End Try
        cmd.Connection.Close()
    End Sub

    Public Function GetErrorCount(ByVal FileID As Int32) As DataSet

        ' Returns the whole FileList row for FileID, not only its count; an unknown ID gives an
        ' empty table.
        Dim das As New OleDbDataAdapter("select * from FileList where ID=?", connect)
        das.SelectCommand.Parameters.AddWithValue("ID", FileID)
        Dim ds As New DataSet()
        das.Fill(ds)
        das.SelectCommand.Connection.Close()

        Return ds

    End Function

    Public Sub StoreErrorDetails(ByVal FileID As Int32, ByVal Message As String)
        ' This is set before the lookup, so it becomes True even when FileID matches no row and
        ' nothing is inserted.
        ErrorEvent = True
        Dim row As DataRow
        For Each row In GetErrorCount(FileID).Tables(0).Rows

            Dim cmd As OleDbCommand

            ' The loop runs once per matching row and not at all for an unknown ID; the parameters
            ' bind by position in the order FileID, ErrorCount, Message.
            cmd = New OleDbCommand("INSERT INTO ErrorLog(FileID, ErrorCount, [Message]) VALUES(?,?,?)", connect)
            Dim coreFileID As OleDbParameter = New OleDbParameter
            Dim coreErrorCount As OleDbParameter = New OleDbParameter
            Dim coreMessage As OleDbParameter = New OleDbParameter


            cmd.CommandType = CommandType.Text
            coreFileID.ParameterName = "FileID"
            coreFileID.DbType = DbType.Int32
            coreFileID.Value = row("ID")
            cmd.Parameters.Add(coreFileID)

            coreErrorCount.ParameterName = "ErrorCount"
            coreErrorCount.DbType = DbType.Int32
            coreErrorCount.Value = row("ErrorCount")
            cmd.Parameters.Add(coreErrorCount)

            coreMessage.ParameterName = "Message"
            coreMessage.DbType = DbType.String
            coreMessage.Value = Message
            cmd.Parameters.Add(coreMessage)

            Try
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                ProcessActivity(ex.Message)

            End Try
            cmd.Connection.Close()
        Next

    End Sub

    ''' <summary>
    ''' Every message goes to Tracer.Trace with a stack-frame prefix, landing in WW.ErrorLog.txt
    ''' under the tracer's Unknown folder for the current day.
    ''' </summary>
    Public Sub ProcessActivity(ByVal message As String, Optional ByVal _AlwaysRecord As Boolean = False)

        _AlwaysRecord = True
        If _AlwaysRecord Then Tracer.Trace(message, True, "ErrorLog")

    End Sub


End Module
