Option Strict On
Option Explicit On
Imports System.IO

''' <summary>
''' Finds a name not yet on disk by adding _1, _2 and so on before the extension. With report.zip
''' and report_1.zip present, UniqueName is report_2.zip; with report present, report_1.
''' </summary>
Class LADS_Fileinfo
    Private _origfilename As String
    Private _extension As String
    Private _Newuniquename As String

    Public Sub New(ByVal FullFileName As String)

        Dim _count As Int32 = 0
        Dim dotExtension As String = Path.GetExtension(FullFileName)

        _origfilename = FullFileName
        _extension = Mid$(dotExtension, 2)

        Do While (File.Exists(FullFileName))
            _count = _count + 1
            ' Each pass rebuilds the name from the original, so suffixes never stack.
            FullFileName = Left$(_origfilename, Len(_origfilename) - Len(dotExtension)) & "_" & _count & dotExtension
        Loop

        _Newuniquename = FullFileName

    End Sub

    Public ReadOnly Property UniqueName() As String
        Get
            Return _Newuniquename
        End Get
    End Property

    Public ReadOnly Property OriginalFileName() As String
        Get
            Return _origfilename
        End Get
    End Property

    Public ReadOnly Property Extension() As String
        Get
            Return _extension
        End Get
    End Property
End Class
