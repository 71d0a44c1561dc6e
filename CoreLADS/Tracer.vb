' Appends time-stamped lines to text trace files, arranged by configured log directory, user name
' and day, with an optional second copy in a shared Information.txt. A shared indent level, moved
' by Indent and Outdent and reset by AppTrace, is applied to every entry, so nesting is global
' across all callers. Trace builds the directory through GetTraceDir, writes a header only when it
' creates a file, then appends the entry.
Option Explicit On

Imports System.IO

Public Class Tracer

#Region "Module Variables"
    ''' <summary>
    ''' Indent depth in levels. Each level adds two spaces to an entry, and the value is shared by
    ''' every caller.
    ''' </summary>
    Dim Shared m_indent As Long
#End Region

#Region "public functions"
    Shared Sub AppTrace()
        m_indent = 0
    End Sub

    Public Shared Function GetSysErrorText() As String
        Return GetConfigurationSetting("SysErrorText", _
                                        "A system error has occurred. Please contact Contoso support.")
    End Function
    Shared Sub Indent()
        m_indent = m_indent + 1
    End Sub
    Shared Sub Outdent()
        ' Stops at zero, so an extra Outdent cannot make the indent negative.
        If m_indent > 0 Then m_indent = m_indent - 1
    End Sub
    Shared Function GetTraceDir(ByVal v_username) As String
        Dim dirTrace As String = GetConfigurationSetting("LogDir", "C:\")
        ' Adds a trailing separator if one is missing. For example, LogDir "D:\logs" becomes
        ' "D:\logs\Unknown\" followed by a folder named for the current date in yyyyMMdd form,
        ' which is created if absent.
        If dirTrace.Substring(dirTrace.Length - 1) <> Path.DirectorySeparatorChar Then dirTrace = dirTrace & Path.DirectorySeparatorChar

        dirTrace = Path.Combine(dirTrace, v_username)
        dirTrace = Path.Combine(dirTrace, Now.ToString("yyyyMMdd"))
        If Not Directory.Exists(dirTrace) Then
            Directory.CreateDirectory(dirTrace)
        End If
        Return dirTrace
    End Function

    Private Shared Sub CloseWriter(ByVal _writer As StreamWriter)
        _writer.Flush()
        _writer.Close()

    End Sub

    ''' <summary>
    ''' Writes the given message to the trace file for the current user
    ''' <param name="msg">Message to be recorded</param>
    ''' </summary>
    Shared Sub Trace(ByVal msg As String, _
                      Optional ByVal v_stacktrace As Boolean = True, _
                      Optional ByVal v_filename As String = "", _
                      Optional ByVal v_AddToGeneric As Boolean = False)

        ' Only IOException is caught and dropped, so a locked or unwritable file does not reach
        ' the caller, while other exceptions still propagate.
        Try


            Dim username As String, uid As Int32
            ' These values are fixed, so every trace goes under the Unknown folder and every
            ' header shows User ID 999.
            uid = 999
            username = "Unknown"


            Dim filename As String, genfile As String = ""

            ' An empty v_filename selects WW.TRC.txt; otherwise the name is wrapped, so "ErrorLog"
            ' gives WW.ErrorLog.txt.
            If v_filename = "" Then
                filename = Path.Combine(GetTraceDir(username), "WW.TRC.txt")
            Else
                filename = Path.Combine(GetTraceDir(username), "WW." & v_filename & ".txt")
            End If

            If v_AddToGeneric Then
                genfile = Path.Combine(GetTraceDir(username), "Information.txt")
                If Not File.Exists(genfile) Then

                    Dim writer As StreamWriter = File.CreateText(genfile)
                    writer.Write("Information Log for " & FormatDateTime(Today, DateFormat.LongDate) & ControlChars.NewLine)
                    writer.Write("CoreLADS DLL version: " & FileVersionInfo.GetVersionInfo(Reflection.Assembly.GetExecutingAssembly().Location).FileVersion & ControlChars.NewLine)
                    CloseWriter(writer)
                End If
            End If

            If Not File.Exists(filename) Then
                Dim writer As StreamWriter = File.CreateText(filename)
                writer.Write("Trace Log " & Format(Now, "") & ControlChars.NewLine)
                writer.Write("CoreLADS DLL version: " & FileVersionInfo.GetVersionInfo(Reflection.Assembly.GetExecutingAssembly().Location).FileVersion & ControlChars.NewLine)
                writer.Write("User ID : " & uid & " (" & username & ")" & ControlChars.NewLine & ControlChars.NewLine)
                CloseWriter(writer)
            End If

            ' Two spaces per level: at level 3 the message is preceded by six spaces.
            Dim indentSpace As String = Space(CInt(m_indent * 2))
            Dim entry As String, smsg As String

            If v_stacktrace Then
                Dim st As New StackTrace(True)

                ' Frame 0 is Trace and frame 1 is its direct caller, so frame 2 names the method
                ' one level further up; the line number is 0 when no symbol file is available.
                Dim sf As StackFrame = st.GetFrame(2)

                entry = Now.ToString("HH:mm:ss") & " : Method Name: " & sf.GetMethod().Name & ", Line Number: " & sf.GetFileLineNumber() & ". " & indentSpace & msg
            Else
                entry = Now.ToString("HH:mm:ss") & " : ~ " & indentSpace & msg
            End If

            Dim writer1 As StreamWriter = File.AppendText(filename)

            writer1.WriteLine(entry)
            CloseWriter(writer1)


            ' The generic copy leaves out the method name and line number and puts " ~ " after the
            ' time.
            If v_AddToGeneric Then

                smsg = Now.ToString("HH:mm:ss") & " ~ " & indentSpace & msg
                writer1 = File.AppendText(genfile)
                writer1.WriteLine(smsg)
                CloseWriter(writer1)
            End If

        Catch e As IOException

        End Try

    End Sub
#End Region

End Class
