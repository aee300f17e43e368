''' <summary>
''' Shows or hides the delimiter box and its label by export type, "CSV" or "Delimited". Callers
''' then read the chosen delimiter and the header-row choice through the two read-only properties.
''' </summary>
Public Class ExportFormatOptions
    Private m_type As String

    Public Sub New(Optional ByVal type As String = "CSV")

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Font = Core.GlobalLibrary.UserFont

        m_type = type

        ' A type other than these two matches neither case, so the delimiter controls keep their
        ' designer visibility.
        Select Case type
            Case "CSV"
                DelimiterBox.Hide()
                DelimiterLabel.Hide()
            Case "Delimited"
                DelimiterBox.Show()
                DelimiterLabel.Show()
        End Select
    End Sub

    Public ReadOnly Property Token() As Char
        Get
            Return DelimiterBox.Text
        End Get
    End Property

    Public ReadOnly Property FirstRowHeader() As Boolean
        Get
            Return FirstRowHeaderCheckBox.Checked
        End Get
    End Property
End Class
