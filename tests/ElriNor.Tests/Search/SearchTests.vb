Imports Elvetix.Contracts.Data.Asset
Imports Elvetix.Contracts.Data.Search
Imports ElriNor.Core
Imports ElriNor.DataModels
Imports ElriNor.UI
Imports Xunit

Namespace Search
    ''' <summary>
    ''' As in the other client test classes, the shared collection keeps these tests from running
    ''' alongside others that change ZenneRixData, the resource context or MessageBoxHelper.Manager.
    ''' </summary>
    <Collection("Client")>
    Public Class SearchTests

        ''' <summary>
        ''' Unlike the reports helper, this one keeps the date of the add on each item, so the
        ''' "within the last" test can find its item as received today.
        ''' </summary>
        Private Shared Sub Receive(status As String, ParamArray ids As String())
            Dim manifest As New AssetManifest With {.Mode = DesktopClientProcessType.Receive, .Status = status}
            For Each id In ids
                manifest.AssetId = id
                Assert.Equal(InvalidManifestAddAssetReason.None, manifest.AddAsset())
            Next
            Assert.Equal(SubmitErrorReason.None, manifest.Submit())
        End Sub

        ''' <summary>
        ''' Fills in default outputs and options on the given criteria object, so the caller's
        ''' criteria are changed in place. At most 200 current assets come back, and each
        ''' PerformSearch call gets a fresh GUID. The ids are sorted so comparisons do not depend on
        ''' the server's row order.
        ''' </summary>
        Private Shared Function Found(criteria As SearchCriteria) As String()
            criteria.OutputFields = SearchOutputControl.GetDefaultSearchOutputs()
            criteria.Options = New SearchOptions With {.MaxNumReturnRecords = 200, .AssetSearchType = AssetSearchType.CurrentAssets}
            Dim ds = ZenneRixData.PerformSearch(criteria, Guid.NewGuid().ToString())
            Return ds.Tables(0).Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("AssetId"))).OrderBy(Function(s) s).ToArray()
        End Function

        <Fact>
        Public Sub BasicSearchById_AndGeneralSearchByStatus_ReturnExactlyTheMatchingItems()
            Using session As New UI.StandinSession()
                session.LogIn()
                Receive("Received", "FIND-01", "FIND-02")
                Receive("Delivered", "FIND-03", "FIND-04")

                ' FIND-01 differs only in its last character, so a single hit shows the id is
                ' matched as a whole.
                Assert.Equal({"FIND-02"}, Found(New BasicSearchCriteria With {.AssetId = "FIND-02"}))

                Dim general As New GeneralSearchCriteriaControl()
                general.Criteria = New GeneralSearchCriteria With {.Statuses = {"Delivered"}}
                ' The control must accept the criteria before they are searched. The two items
                ' received as Received must not come back.
                Assert.True(general.IsValidSearch(False))
                Assert.Equal({"FIND-03", "FIND-04"}, Found(general.Criteria))

                ' Criteria loaded for destination recipients only are built back the same way.
                general.Criteria = New GeneralSearchCriteria With {.Statuses = {"Delivered"}, .RecipSearchType = BasicSearchCriteria.RecipientSearchType.Destination}
                ' The destination choice set through Criteria is expected to survive into
                ' GeneralSearchCriteria, the control's rebuilt criteria.
                Assert.Equal(BasicSearchCriteria.RecipientSearchType.Destination, general.GeneralSearchCriteria.RecipSearchType)
            End Using
        End Sub

        ' General criteria "Within the last" as the screen shows it after Clear (the number box reads 1,
        ' days): the search is valid and finds what was received today.
        <Fact>
        Public Sub GeneralSearchWithinTheLast_AsShown_FindsTodaysItems()
            Using session As New UI.StandinSession()
                session.LogIn()
                Receive("Received", "WITHIN-01")
                Dim general As New GeneralSearchCriteriaControl()
                ' Only the radio button is changed, so the date criteria come from the control's
                ' own defaults. Contains allows other items received today to appear as well.
                DirectCast(general.Controls.Find("DateWithinButton", True).Single(), RadioButton).Checked = True
                Assert.True(general.IsValidSearch(False))
                Assert.Contains("WITHIN-01", Found(general.Criteria))
            End Using
        End Sub

        <Fact>
        Public Sub Results_ShowTheChosenOutputFieldsCaptions_AndHideTheHistoryId()
            Using session As New UI.StandinSession()
                session.LogIn()
                Receive("Received", "CAPT-01")
                ' The search dialog's output tab, and its search as SearchDialog2 runs and shows it.
                Dim outputs As New SearchOutputControl2()
                ' The expected captions follow the order of these three fields, one caption per
                ' chosen output, including the custom item set field.
                outputs.OutputFields = {New SearchOutputField(SearchOutputFields.asset_id), New SearchOutputField(SearchOutputFields.last_scanned_by), New SearchOutputField(SearchOutputFields.custitem_set, 1)}
                Dim criteria As New BasicSearchCriteria With {.AssetId = "CAPT-01", .OutputFields = outputs.OutputFields}
                Using dlg As New SearchResultsDialog()
                    dlg.AssignData(ZenneRixData.PerformSearch(criteria, Guid.NewGuid().ToString()), criteria)
                    Dim columns = dlg.Controls.OfType(Of Infragistics.Win.UltraWinGrid.UltraGrid)().Single().DisplayLayout.Bands(0).Columns
                    ' Only visible columns are compared. A hidden history id column passes, while
                    ' a shown one would add a fourth caption and fail.
                    Assert.Equal({"Item #", "Last scanned by", "Weight"}, columns.Where(Function(c) Not c.Hidden).Select(Function(c) c.Header.Caption).ToArray())
                End Using
            End Using
        End Sub

        ''' <summary>The English strings, with "search" in another language.</summary>
        Private Class OtherLanguageStrings
            Inherits Resources.ResourceManager
            Public Sub New()
                ' Loads the resources named Elvetix.Core.Win.UI.Resources.RTemplate from the
                ' assembly that holds RTemplate.
                MyBase.New("Elvetix.Core.Win.UI.Resources.RTemplate", GetType(Elvetix.DesktopClient.Resources.RTemplate).Assembly)
            End Sub
            Public Overrides Function GetString(name As String, culture As Globalization.CultureInfo) As String
                ' Every key except "search" falls through to the base lookup, so only that one
                ' entry differs from English.
                Return If(name = "search", "Suchen", MyBase.GetString(name, culture))
            End Function
        End Class

        ' The To-Do pane's Search link, shown while there are no to-dos, opens the search dialog in another language too.
        <Fact>
        Public Sub ToDoSearchLink_InAnotherLanguage_OpensTheSearchDialog()
            Using session As New UI.StandinSession()
                session.LogIn()
                ' The current context is kept and restored in Finally, so a failure here does not
                ' leave later tests with the other language.
                Dim english = Elvetix.Resources.Core.ResourceValuesContext.Instance
                Elvetix.Resources.Core.ResourceValuesContext.Instance = New Elvetix.Resources.Core.ResourceValuesContext(New OtherLanguageStrings(), Globalization.CultureInfo.InvariantCulture)
                Try
                    Using form As New Form()
                        Dim todo As New ToDoControl()
                        form.Controls.Add(todo)
                        form.Show()
                        Dim link = todo.Controls.OfType(Of Infragistics.Win.FormattedLinkLabel.UltraFormattedLinkLabel)().Single()
                        ' OnLinkClicked is protected, so it is invoked by reflection with the
                        ' first link, as a click on that link would do.
                        GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(link, {New LinkLabelLinkClickedEventArgs(link.Links(0))})
                        ' SingleOrDefault turns a missing dialog into a clear NotNull failure
                        ' rather than an exception. The dialog is then closed so it does not stay
                        ' among the open forms.
                        Dim search = Application.OpenForms.OfType(Of SearchDialog2)().SingleOrDefault()
                        Assert.NotNull(search)
                        search.Close()
                    End Using
                Finally
                    Elvetix.Resources.Core.ResourceValuesContext.Instance = english
                End Try
            End Using
        End Sub

        <Fact>
        Public Sub SavedSearch_ComesBackFromGetSavedSearches_AndRuns()
            Using session As New UI.StandinSession()
                session.LogIn()
                Receive("Returned", "SAVED-01")
                Dim criteria As New GeneralSearchCriteria With {.Statuses = {"Returned"}}
                criteria.OutputFields = SearchOutputControl.GetDefaultSearchOutputs()

                ZenneRixData.UpdateSavedSearch("Returned items", criteria)

                ' Single fails if the name is missing or stored more than once. The criteria read
                ' back must then find SAVED-01 and nothing else.
                Dim saved = ZenneRixData.GetSavedSearches().Single(Function(s) s.Name = "Returned items")
                Assert.Equal({"SAVED-01"}, Found(saved.Criteria))
            End Using
        End Sub

        <Fact>
        Public Sub SavedSearch_DeletedAsGridRow_IsGoneFromTheServer()
            Using session As New UI.StandinSession()
                Assert.True(Global.Elvetix.Core.Win.UI.LoginHelper.TryLogin(Nothing, session.Props, False))
                ZenneRixData.ClearAllData() ' saved searches cached by an earlier session
                ZenneRixData.LoadAllData()
                ZenneRixData.UpdateSavedSearch("Drop me", New GeneralSearchCriteria With {.Statuses = {"Returned"}, .OutputFields = SearchOutputControl.GetDefaultSearchOutputs()})
                MessageBoxHelper.Manager = New Infragistics.Win.UltraMessageBox.UltraMessageBoxManager() ' as MainForm sets it
                Using ctl As New SavedSearchesControl()
                    ' The context menu's Delete (and the Delete key) end in the grid's row delete.
                    Dim grid = DirectCast(ctl.Controls.Find("savedSearchesGrid", True).Single(), Infragistics.Win.UltraWinGrid.UltraGrid)
                    ' Rows are bound to SearchCriteriaRecord objects, and the row is found by the
                    ' record's name.
                    Dim row = grid.Rows.Single(Function(r) DirectCast(r.ListObject, SearchCriteriaRecord).Name = "Drop me")
                    grid.ActiveRow = row
                    row.Selected = True
                    Dim prompts = 0
                    Using yes As New Timer With {.Interval = 200} ' answers the delete prompt Yes
                        ' Each tick counts every modal form it answers. So any prompt raised
                        ' during the delete would make prompts greater than zero.
                        AddHandler yes.Tick, Sub()
                                                 Dim modal = Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToList()
                                                 prompts += modal.Count
                                                 modal.ForEach(Sub(f) f.DialogResult = DialogResult.Yes)
                                             End Sub
                        yes.Start()
                        ' The False argument turns off the grid's own confirmation prompt. Only
                        ' prompts the control itself might show are left for the timer to count.
                        grid.DeleteSelectedRows(False)
                    End Using
                    ' The context menu's Delete has asked already: the grid's delete asks no second time.
                    Assert.Equal(0, prompts)
                End Using
                ' Clearing the cached data first makes the following GetSavedSearches reflect what
                ' the server kept.
                ZenneRixData.ClearAllData()
                Assert.DoesNotContain(ZenneRixData.GetSavedSearches(), Function(s) s.Name = "Drop me")
            End Using
        End Sub

        <Fact>
        Public Sub SavedDefaultOutputs_AreReadBackAfterReload()
            Using session As New UI.StandinSession()
                Assert.True(Global.Elvetix.Core.Win.UI.LoginHelper.TryLogin(Nothing, session.Props, False))
                ZenneRixData.ClearAllData() ' the settings object of an earlier session would take the value
                ZenneRixData.LoadAllData()
                ' What SearchOutputOptionsControl's "save as default output" does; the setting is new to this client.
                ZenneRixData.GetClientSettings().Misc.SearchDefaultOutputs = {"1", "2", "80_2"}
                ZenneRixData.SaveClientConfig()

                ' Clearing and reloading drops the in-memory settings object, so the value must
                ' come from what SaveClientConfig stored.
                ZenneRixData.ClearAllData()
                ZenneRixData.LoadAllData()
                ' GetDefaultSearchOutputs is expected to build its fields from the saved setting,
                ' and ToStringKey must give back each original key.
                Assert.Equal({"1", "2", "80_2"}, SearchOutputControl2.GetDefaultSearchOutputs().Select(Function(f) f.ToStringKey()).ToArray())
            End Using
        End Sub

    End Class
End Namespace
