' Holds the options part of a search screen, the record limit and asset search type, and ties it
' to a criteria control and an outputs control that the host assigns. Clicking search only raises
' PerformSearch, so the host runs the search. Saving a search merges the criteria, output fields
' and current options and passes them to a save dialog. Loading rebuilds a popup of button tools
' on each dropdown, each tool carrying its criteria in its Tag, and a click copies the stored
' criteria, outputs and options back into the three parts. The criteria control must be set before
' saved searches are listed or saved, since those paths read its SearchType and Criteria.
Imports System.ComponentModel
Imports Infragistics.Win.UltraWinToolbars
Imports Elvetix.Core.Win.UI
Imports Elvetix.Contracts.Data.Search
Imports Elvetix.Resources.Core
Imports ElriNor.Core
''' <summary>
''' The Search Options Control.
''' </summary>

Public Class SearchOptionsControl

    ''' <summary>
    ''' One popup menu is reused for the life of the control; only its child tools are replaced on
    ''' each dropdown.
    ''' </summary>
    Private savedSearchPopupMenuTool As PopupMenuTool

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        btnSearch.StyleSetName = "PrimaryButton"

        btnSaveSearch.AccessibleName = "Save Search"
        btnClearSearch.AccessibleName = "Clear Search"
        btnSelectSavedSearch.AccessibleName = "Select Saved Search"
        neMaxNumberRecords.AccessibleName = "Max Number of Search Records Returned"
        ' The popup is registered with the toolbars manager before it becomes the button's
        ' PopupItem, and the saved-search tools go into the same manager, so its ToolClick handler
        ' receives their clicks.
        savedSearchPopupMenuTool = New PopupMenuTool("SavedSearches")
        UltraToolbarsManager1.Tools.Add(savedSearchPopupMenuTool)
        btnSelectSavedSearch.PopupItem = savedSearchPopupMenuTool
        If ZenneRixUiHelper.UseNewTheme Then
            btnSaveSearch.Appearance.Image = ThemeIconHelper.Button_Icon("{fas-floppy-disk}", 16)
            btnSearch.Appearance.Image = ThemeIconHelper.PrimaryButton_Icon("{fas-magnifying-glass}", 15)

            btnSelectSavedSearch.Appearance.Image = ThemeResourcesV7.ButtonIcons.Open_Light
        Else
            btnSaveSearch.Appearance.Image = SharedResourceHelper.Save_24x24
            btnSelectSavedSearch.Appearance.Image = ZenneRixUiHelper.SelectImage(SharedResourceHelper.SavedSearch_Load_Dark_24x24, SharedResourceHelper.SavedSearch_Load_Dark_HighContrast_24x24)
            btnSearch.Appearance.Image = ZenneRixUiHelper.SelectImage(SharedResourceHelper.Search_Dark_24x24, SharedResourceHelper.Search_Dark_HighContrast_24x24)
        End If


        ' Each combo item pairs an AssetSearchType value with localized text, so the combo's Value
        ' holds the enum that BuildSearchOptionsObject casts back.
        cboAssetSearchType.Items.Add(AssetSearchType.CurrentOnly, ResourceValuesContext.Instance.GetString("asset_search_type_current"))
        cboAssetSearchType.Items.Add(AssetSearchType.HistoricalAll, ResourceValuesContext.Instance.GetString("asset_search_type_historicalall"))
        cboAssetSearchType.Items.Add(AssetSearchType.HistoricalCurrent, ResourceValuesContext.Instance.GetString("asset_search_type_historicalcurrent"))

        ' Any exception from theming or the font check is swallowed, which leaves the link at its
        ' designer visibility; otherwise the link shows only when the named font is missing.
        Try
            'This control is in a strange setup and has not shown the theme.
            ZenneRixUiHelper.ApplyControlTheme(Me.installBarcodeFontLink)
            installBarcodeFontLink.Visible = Not TalriTia.Windows.Drawing.FontEx.IsFontInstalled("39251")
        Catch ex As Exception

        End Try

        InitResourceStrings()
    End Sub

    Private Sub InitResourceStrings()
        gbSearchOptions.Text = ResourceValuesContext.Instance.GetString("search_options")
        lblNumberOfRecords.Text = ResourceValuesContext.Instance.GetString("number_of_records")
        lblSearchType.Text = ResourceValuesContext.Instance.GetString("search_type") & ":"
        gbSavedSearches.Text = ResourceValuesContext.Instance.GetString("saved_searches")
        btnSelectSavedSearch.Text = ResourceValuesContext.Instance.GetString("load_saved_search")
        btnClearSearch.Text = ResourceValuesContext.Instance.GetString("clear")
        btnSearch.Text = ResourceValuesContext.Instance.GetString("search")

        ' The href is empty because the click is handled in installBarcodeFontLink_LinkClicked;
        ' the title supplies the hover caption.
        installBarcodeFontLink.Value =
            String.Format("<a title=""{0}"" href="""">{1}</a>",
                          ResourceValuesContext.Instance.GetString("caption_install_barcode_font"),
                          ResourceValuesContext.Instance.GetString("install_barcode_font"))
    End Sub

    Public Event PerformSearch As EventHandler

    Public Event ClearSearchCriteria As EventHandler

    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        RaiseEvent PerformSearch(Me, EventArgs.Empty)
    End Sub


    ''' <summary>
    ''' Only the criteria control is cleared; the record limit and asset type keep their values.
    ''' </summary>
    Private Sub btnClearSearch_Click(sender As Object, e As EventArgs) Handles btnClearSearch.Click
        If (_searchCriteriaControl IsNot Nothing) Then
            _searchCriteriaControl.Clear()
        End If
    End Sub

    Private _searchCriteriaControl As ISearchCriteriaControl

    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property SearchCriteriaControl() As ISearchCriteriaControl
        Get
            Return _searchCriteriaControl
        End Get
        Set(ByVal value As ISearchCriteriaControl)
            _searchCriteriaControl = value
            ' The load button's enabled state is refreshed because saved searches are looked up by
            ' the criteria control's SearchType.
            UpdateSavedSearchButtonState()
        End Set
    End Property

    Private _SearchOutputsControl As ISearchOutputsControl

    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property SearchOutputsControl() As ISearchOutputsControl
        Get
            Return _SearchOutputsControl
        End Get
        Set(ByVal value As ISearchOutputsControl)
            _SearchOutputsControl = value
        End Set
    End Property

    Private Sub UpdateSavedSearchButtonState()
        ' With no criteria control set, the button keeps its current enabled state.
        If (_searchCriteriaControl IsNot Nothing) Then
            Dim savedSearches = ZenneRixData.GetSavedSearches(Me.SearchCriteriaControl.SearchType)
            btnSelectSavedSearch.Enabled = savedSearches.Count > 0
        End If
    End Sub

    ''' <summary>
    ''' The setter falls back to CurrentOnly when given Nothing or a None asset type; for Nothing
    ''' the record limit is left as it was. The getter builds a new object on every read, so
    ''' changing the returned object does not change the control.
    ''' </summary>
    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property SearchOptions As SearchOptions
        Set(value As SearchOptions)
            If (value IsNot Nothing) Then
                neMaxNumberRecords.Value = value.MaxNumReturnRecords
                If (value.AssetSearchType = AssetSearchType.None) Then
                    cboAssetSearchType.Value = AssetSearchType.CurrentOnly
                Else
                    cboAssetSearchType.Value = value.AssetSearchType
                End If
            Else
                cboAssetSearchType.Value = AssetSearchType.CurrentOnly
            End If
        End Set
        Get
            Return BuildSearchOptionsObject()
        End Get
    End Property

    Private Function BuildSearchOptionsObject() As SearchOptions
        Dim options = New SearchOptions()
        options.AssetSearchType = DirectCast(Me.cboAssetSearchType.Value, AssetSearchType)
        options.MaxNumReturnRecords = Convert.ToInt32(Me.neMaxNumberRecords.Value)
        Return options
    End Function

    Private Sub btnSelectSavedSearch_DroppingDown(sender As Object, e As CancelEventArgs) Handles btnSelectSavedSearch.DroppingDown
        ' The popup is rebuilt on every dropdown so that searches saved since the last dropdown
        ' appear.
        Dim savedSearches = ZenneRixData.GetSavedSearches(Me.SearchCriteriaControl.SearchType)

        ' Old tools are removed from the manager as well as from the popup; clearing only the
        ' popup would leave them piling up in the manager's collection.
        Dim tEnumerator = savedSearchPopupMenuTool.Tools.GetEnumerator()
        While tEnumerator.MoveNext()
            Me.UltraToolbarsManager1.Tools.Remove(tEnumerator.Current)
        End While
        savedSearchPopupMenuTool.Tools.Clear()
        For Each savedSearch In savedSearches
            Dim buttonText = savedSearch.Name
            ' A new Guid key means two saved searches with the same name still get distinct tools.
            Dim newButtonTool = New ButtonTool(Guid.NewGuid().ToString())
            newButtonTool.SharedProps.Caption = buttonText
            newButtonTool.SharedProps.Tag = savedSearch.Criteria
            Me.UltraToolbarsManager1.Tools.Add(newButtonTool)
            savedSearchPopupMenuTool.Tools.AddTool(newButtonTool.Key)
        Next
    End Sub

    Private Sub btnSaveSearch_Click(sender As Object, e As EventArgs) Handles btnSaveSearch.Click
        If SearchCriteriaControl.IsValidSearch(True) Then
            Dim criteria = SearchCriteriaControl.Criteria
            criteria.OutputFields = SearchOutputsControl.OutputFields
            ' The options stored with the search come from the current field values through the
            ' SearchOptions getter.
            criteria.Options() = SearchOptions
            ElvetixRuntimeHelper.ShowSaveSearchDialog(Me, criteria)
            ' Refreshing after the dialog enables the load button once the first search for this
            ' type has been saved.
            UpdateSavedSearchButtonState()
        End If
    End Sub

    Private Sub UltraToolbarsManager1_ToolClick(sender As Object, e As ToolClickEventArgs) Handles UltraToolbarsManager1.ToolClick
        ' The criteria come back from the Tag set when the popup was built; assigning them through
        ' the properties sends the options through the setter's CurrentOnly fallback.
        Dim criteria As SearchCriteria = e.Tool.SharedProps.Tag
        SearchCriteriaControl.Criteria = criteria
        SearchOutputsControl.OutputFields = criteria.OutputFields
        Me.SearchOptions = criteria.Options
    End Sub

    ''' <summary>
    ''' Opens the font file in the application folder through shell execute, leaving the system's
    ''' handler for that file type to act on it; any failure, such as a missing file, is swallowed.
    ''' Disposing the Process object does not stop the launched program.
    ''' </summary>
    Private Sub installBarcodeFontLink_LinkClicked(sender As Object, e As Infragistics.Win.FormattedLinkLabel.LinkClickedEventArgs) Handles installBarcodeFontLink.LinkClicked
        Try
            Using p = New Process()
                p.StartInfo.UseShellExecute = True
                p.StartInfo.FileName = IO.Path.Combine(Application.StartupPath, "39251.ttf")
                p.Start()
            End Using
        Catch ex As Exception

        End Try
    End Sub
End Class
