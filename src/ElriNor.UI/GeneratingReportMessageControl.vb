''' <summary>
''' The message ReportSelector shows over its panel (IntraRuntimeHelper.ShowProgressPanel) while a
''' report is generated.
''' </summary>
Public Class GeneratingReportMessageControl
    Inherits UserControl

    Private ReadOnly MessageLabel As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter}
    Private ReadOnly Progress As New ProgressBar With {.Dock = DockStyle.Bottom, .Style = ProgressBarStyle.Marquee, .Height = 16}

    Public Sub New()
        Size = New Size(260, 70)
        BackColor = Color.White
        BorderStyle = BorderStyle.FixedSingle
        MessageLabel.Text = ResourceValuesContext.Instance.GetString("generating_report") & "..."
        Controls.Add(MessageLabel)
        Controls.Add(Progress)
    End Sub
End Class
