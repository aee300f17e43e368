''' <summary>
''' The progress AssetDetailsControl shows over its panel while it downloads a file: the file name
''' and the bytes received out of the file size.
''' </summary>
Public Class DownloadingFileProgressControl
    Inherits UserControl

    Private ReadOnly FileLabel As New Label With {.Dock = DockStyle.Top, .Height = 30, .TextAlign = ContentAlignment.MiddleLeft}
    Private ReadOnly Progress As New ProgressBar With {.Dock = DockStyle.Bottom, .Height = 18}

    Public Sub New()
        Size = New Size(300, 60)
        BackColor = Color.White
        BorderStyle = BorderStyle.FixedSingle
        Padding = New Padding(6)
        Controls.Add(FileLabel)
        Controls.Add(Progress)
    End Sub

    Public Property Filename As String
        Get
            Return FileLabel.Tag?.ToString()
        End Get
        Set(value As String)
            FileLabel.Tag = value
            FileLabel.Text = ResourceValuesContext.Instance.GetString("downloading") & " " & value
        End Set
    End Property

    Public Property Minimum As Integer
        Get
            Return Progress.Minimum
        End Get
        Set(value As Integer)
            Progress.Minimum = value
        End Set
    End Property

    Public Property Maximum As Integer
        Get
            Return Progress.Maximum
        End Get
        Set(value As Integer)
            Progress.Maximum = value
        End Set
    End Property

    ''' <summary>Bytes received; values beyond the range are held at its ends.</summary>
    Public Property Value As Integer
        Get
            Return Progress.Value
        End Get
        Set(value As Integer)
            Progress.Value = Math.Max(Progress.Minimum, Math.Min(Progress.Maximum, value))
            Progress.Refresh()
        End Set
    End Property
End Class
