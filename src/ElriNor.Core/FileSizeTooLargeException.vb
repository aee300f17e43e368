' Exception for a file that is too large, which can carry the file name and the size limit for the
' handler to report.
Option Explicit On
Option Strict On
Public Class FileSizeTooLargeException
    Inherits Exception
    Private _filename As String
    Private _maxFileSize As Long
    ''' <summary>
    ''' With this constructor, Filename stays Nothing and MaxFileSize stays 0.
    ''' </summary>
    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub
    Public Sub New(ByVal message As String, filename As String, maxFileSize As Long)
        MyBase.New(message)
        _filename = filename
        _maxFileSize = maxFileSize
    End Sub
    Public ReadOnly Property Filename As String
        Get
            Return _filename
        End Get
    End Property
    Public ReadOnly Property MaxFileSize As Long
        Get
            Return _maxFileSize
        End Get
    End Property
End Class
