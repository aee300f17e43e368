' Provides the buttons under a search dialog's output list. Clear and use-defaults act on the
' attached outputs control, and search asks the attached dialog to run. Save-as-default stores
' each output's key in the client settings and then writes the client config. OutputsControl and
' SearchDialog must be assigned before the matching buttons are clicked, because the handlers call
' into them without any check.
Imports Elvetix.Core.Win.UI
Imports Elvetix.Contracts.Data.Search

Public Class SearchOutputOptionsControl

    Sub New()
        InitializeComponent()

        ' With the new theme the light search icon is used; otherwise the helper picks between the
        ' dark and high-contrast images.
        If ZenneRixUiHelper.UseNewTheme Then
            btnSearch.Appearance.Image = ThemeResourcesV7.ButtonIcons.Search_Light
        Else
            btnSearch.Appearance.Image = ZenneRixUiHelper.SelectImage(SharedResourceHelper.Search_Dark_24x24, SharedResourceHelper.Search_Dark_HighContrast_24x24)
        End If

        InitResourceStrings()
    End Sub

    Private Sub InitResourceStrings()
        btnClear.Text = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("clear")
        btnDefaults.Text = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("use_defaults")
        btnSearch.Text = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("search")
        btnSaveDefaults.Text = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("save_as_default_output")
    End Sub

    Private _OutputsControl As ISearchOutputsControl
    Public Property OutputsControl As ISearchOutputsControl
        Get
            Return _OutputsControl
        End Get
        Set(ByVal value As ISearchOutputsControl)
            _OutputsControl = value
        End Set
    End Property

    Private _SearchDialog As SearchDialog2
    Public Property SearchDialog As SearchDialog2
        Get
            Return _SearchDialog
        End Get
        Set(ByVal value As SearchDialog2)
            _SearchDialog = value
        End Set
    End Property

    Private Sub btnDefaults_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDefaults.Click
        OutputsControl.SetDefaultOutputs()

    End Sub

    Private Sub btnClear_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClear.Click
        OutputsControl.Clear()

    End Sub

    Private Sub btnSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSearch.Click
        SearchDialog.PerformSearch()

    End Sub

    Private Sub btnSaveDefaults_Click(sender As Object, e As EventArgs) Handles btnSaveDefaults.Click
        ' Each output field is reduced to its string key, so the defaults are kept as a plain
        ' string array in the client settings.
        Dim outputs = OutputsControl.OutputFields
        Dim defaultStrings As New List(Of String)(outputs.Length)
        For Each op In outputs
            defaultStrings.Add(op.ToStringKey)
        Next
        Core.ZenneRixData.GetClientSettings().Misc.SearchDefaultOutputs = defaultStrings.ToArray()

        ' The settings are changed in memory before this save. If the save fails, the error goes
        ' to the handler with a message instead of being thrown, and the in-memory change stays.
        Try
            Core.ZenneRixData.SaveClientConfig()
        Catch ex As Exception
            Core.LoggingHandler.DisplayAndHandleError(ex, "An error occurred trying to save your Search Outputs.")
        End Try
    End Sub
End Class
