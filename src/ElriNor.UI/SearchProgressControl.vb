' Shows a stretched progress animation and a "searching..." label with a cancel button while a
' search runs. Clicking cancel only raises the Cancel event, so the owner must stop the search
' itself.
Imports System.Windows.Forms
Imports Elvetix.Core.Win.UI

Public Class SearchProgressControl

    Sub New()
        InitializeComponent()
        pbProgressBar.Image = SharedResourceHelper.InfiniteProgressBar
        pbProgressBar.SizeMode = PictureBoxSizeMode.StretchImage

        lblSearching.ImageSize = New Size(24, 24)
        lblSearching.Appearance.Image = ZenneRixUiHelper.SelectImage(SharedResourceHelper.Search_Dark_24x24, SharedResourceHelper.Search_Dark_HighContrast_24x24)
        btnCancel.Text = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("cancel")
        lblSearching.Text = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("searching") & "..."
    End Sub

    ''' <summary>
    ''' Raised with this control as sender and empty event arguments.
    ''' </summary>
    Public Event Cancel As EventHandler
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        RaiseEvent Cancel(Me, EventArgs.Empty)
    End Sub
End Class
