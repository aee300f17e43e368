' Provides the "General" search-criteria panel, which turns the user's entries into a
' GeneralSearchCriteria object and loads a saved one back into the controls. The constructor fills
' the status and carrier check lists and builds one IntraVarSearchControl per enabled item,
' history and recipient variable, keeping each in a dictionary keyed by variable Id.
' BuildCriteriaObject reads the controls into a fresh object, and the GeneralSearchCriteria setter
' clears everything and then writes values back through the same dictionaries. The owner and
' current ID editors share a convention: Tag holds a resolved employee ID while Text shows the
' name, and that Tag decides whether the field is read-only and which mode its button uses.
Imports Elvetix.Contracts.Data.Search
Imports Elvetix.Core.Vars
Imports Elvetix.Core.Win.UI
Imports Intra.Resources.Core
Imports ElriNor.Core
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors

Public Class GeneralSearchCriteriaControl
    Implements ISearchCriteriaControl

    ''' <summary>
    ''' Item-variable search controls keyed by variable Id, so saved criteria can be matched back to
    ''' their control and built criteria carry the same Id; only enabled variables have an entry.
    ''' </summary>
    Private _hshItemVarControls As New Collections.Generic.Dictionary(Of Integer, IntraVarSearchControl)
    ''' <summary>
    ''' History-variable search controls keyed by variable Id, filled and read in the same way as
    ''' the item-variable dictionary.
    ''' </summary>
    Private _hshHistoryVarControls As New Collections.Generic.Dictionary(Of Integer, IntraVarSearchControl)
    ''' <summary>
    ''' Recipient-variable search controls keyed by variable Id; their values travel in the
    ''' criteria's OwnerRecipVars.
    ''' </summary>
    Private _hshRecipVarControls As New Collections.Generic.Dictionary(Of Integer, IntraVarSearchControl)
    ''' <summary>
    ''' Set once the current asset ID has gone through carrier-relationship processing, so leaving
    ''' the field again does not process it a second time; any edit to the text resets it.
    ''' </summary>
    Private _bCarrRelAlreadyProcessed As Boolean = False
    ''' <summary>
    ''' Border colour that marks the asset ID field when processing replaced the typed value.
    ''' </summary>
    Private ReadOnly BORDERCOLOR_PROCESSEDREL As Color = Color.Orange

    Public Sub New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Sets accessible names so the editors, check boxes and combos can be identified without
        ' their visible labels.
        cbProcessCarrierRelationship.AccessibleName = "Process Carrier Relationship"
        ' The asset label, null text and accessible name are built from the profile's asset name,
        ' although InitResourceStrings runs later and replaces the label and null text.
        txtAssetId.AccessibleName = ZenneRixData.GetProfileSettings().SpeedConsole.AssetName & " ID"
        txtAssetId.NullText = ZenneRixData.GetProfileSettings().SpeedConsole.AssetName & " #"
        S_TrackingLabel.Text = ZenneRixData.GetProfileSettings().SpeedConsole.AssetName & " #: "
        txtOwnerId.AccessibleName = "Owner ID"
        txtOwnerName.AccessibleName = "Owner Name"
        StatusCombo.AccessibleName = "Status"
        StatusNOTCheckBox.AccessibleName = "Not Status"
        CarrierCombo.AccessibleName = "Carrier"
        CarrierNOTCheckBox.AccessibleName = "Not Carrier"
        txtCurrentName.AccessibleName = "Current Name"
        txtCurrentId.AccessibleName = "Current ID"

        ' Every ID and name editor starts in Search mode; the button Tag is what
        ' txtEmpIdField_EditorButtonClick switches on.
        Dim btn As Infragistics.Win.UltraWinEditors.EditorButtonBase = txtOwnerId.ButtonsRight("Search")
        btn.Appearance.Image = SharedResourceHelper.Search_Dark_HighContrast_13x13
        btn.Tag = SearchButtonMode.Search
        btn = txtOwnerName.ButtonsRight("Search")
        btn.Appearance.Image = SharedResourceHelper.Search_Dark_HighContrast_13x13
        btn.Tag = SearchButtonMode.Search
        btn = txtCurrentId.ButtonsRight("Search")
        btn.Appearance.Image = SharedResourceHelper.Search_Dark_HighContrast_13x13
        btn.Tag = SearchButtonMode.Search
        btn = txtCurrentName.ButtonsRight("Search")
        btn.Appearance.Image = SharedResourceHelper.Search_Dark_HighContrast_13x13
        btn.Tag = SearchButtonMode.Search


        ' Each item's DataValue is the enum member, so cboRecipSearchType.Value can be cast
        ' straight back to RecipientSearchType in BuildCriteriaObject; the default searches owner
        ' or destination.
        cboRecipSearchType.Items.Add(BasicSearchCriteria.RecipientSearchType.Recip, "Owner")
        cboRecipSearchType.Items.Add(BasicSearchCriteria.RecipientSearchType.DestRecip, "Destination")
        cboRecipSearchType.Items.Add(BasicSearchCriteria.RecipientSearchType.OwnerOrDestRecip, "Owner or Destination")
        cboRecipSearchType.Value = BasicSearchCriteria.RecipientSearchType.OwnerOrDestRecip

        ' Sends the owner and current layouts to the back of the z-order so controls overlapping
        ' them are drawn on top.
        Me.layoutOwner.SendToBack()
        Me.layoutCurrent.SendToBack()

        ' Runs after the variable controls and lists exist, then resource strings are applied last
        ' so their texts take precedence over anything set earlier.
        ZenneRixUiHelper.SetNullTextAppearance(Me)
        InitControls()
        InitResourceStrings()

        BorderStyle = BorderStyle.None

    End Sub

    
    ''' <summary>
    ''' Loads the localized captions, labels, null texts and tab titles from the shared resource
    ''' context; the label texts get a trailing colon added here.
    ''' </summary>
    Private Sub InitResourceStrings()
        CurrentGroupBox.Text = ResourceValuesContext.Instance.GetString("current")
        txtCurrentId.NullText = ResourceValuesContext.Instance.GetString("current_id")
        txtCurrentName.NullText = ResourceValuesContext.Instance.GetString("current_name")
        lblId.Text = ResourceValuesContext.Instance.GetString("current_id") & ":"
        lblName.Text = ResourceValuesContext.Instance.GetString("Name") & ":"
        lblName2.Text = ResourceValuesContext.Instance.GetString("Name") & ":"
        OwnerGroupBox.Text = ResourceValuesContext.Instance.GetString("person") & " / " & ResourceValuesContext.Instance.GetString("place")
        txtOwnerId.NullText = ResourceValuesContext.Instance.GetString("owner_id")
        txtOwnerName.NullText = ResourceValuesContext.Instance.GetString("owner_name")
        lblId2.Text = ResourceValuesContext.Instance.GetString("id") & ":"
        lblSearchOn.Text = ResourceValuesContext.Instance.GetString("search_on") & ":"
        StatusNOTCheckBox.Text = ResourceValuesContext.Instance.GetString("not").ToUpper
        cbProcessCarrierRelationship.Text = ResourceValuesContext.Instance.GetString("process_carrier_relationship")
        ' Shows the localized word for wildcards after an asterisk, such as "(* - wildcards)".
        WildCardLabel1.Text = String.Format("(* - {0})", ResourceValuesContext.Instance.GetString("wildcards"))
        DateLabel.Text = ResourceValuesContext.Instance.GetString("date") & ":"
        S_TrackingLabel.Text = ResourceValuesContext.Instance.GetString("tracking_number") & ":"
        txtAssetId.NullText = ResourceValuesContext.Instance.GetString("tracking_number")
        StatusLabel.Text = ResourceValuesContext.Instance.GetString("status") & ":"
        CarrierLabel.Text = ResourceValuesContext.Instance.GetString("carrier") & ":"
        ParentIDLabel.Text = ResourceValuesContext.Instance.GetString("parent_id") & ":"
        txtParentId.NullText = ResourceValuesContext.Instance.GetString("parent_id")
        ' The tabs are looked up by key, so these keys must match the keys defined on the tab
        ' control.
        SimpleSearchTabControl.Tabs("SimplePackageInfo").Text = ResourceValuesContext.Instance.GetString("package_info")
        SimpleSearchTabControl.Tabs("SimplePPInfo").Text = ResourceValuesContext.Instance.GetString("person") & " / " & ResourceValuesContext.Instance.GetString("place") & " " & ResourceValuesContext.Instance.GetString("info")
        SimpleSearchTabControl.Tabs("SimpleNotesInfo").Text = ResourceValuesContext.Instance.GetString("notes")
        CarrierNOTCheckBox.Text = ResourceValuesContext.Instance.GetString("not")?.ToUpper()
    End Sub

    ''' <summary>
    ''' Fills the status and carrier check lists and creates a search control for each enabled item,
    ''' history and recipient variable, stacking each group vertically in its own panel.
    ''' </summary>
    Private Sub InitControls()

        'Fill Status Box
        Dim sortedCarrierDView As DataView

        ' The statuses are sorted by name through a DataView; each item's DataValue is the status
        ' name, which the setter and BuildCriteriaObject compare and return.
        Dim dtStatuses As DataTable = ZenneRixData.GetStatuses
        Dim dvStatuses As New DataView(dtStatuses)
        dvStatuses.Sort = "StatusName ASC"
        For Each drv As DataRowView In dvStatuses
            Dim strStat As String = Convert.ToString(drv.Row.Item("StatusName"))
            Dim vli As New ValueListItem(strStat)
            vli.CheckState = System.Windows.Forms.CheckState.Unchecked
            Me.StatusCombo.ValueList.ValueListItems.Add(vli)
        Next

        ' Carrier names come already sorted and are added unchecked; their DataValue is also the
        ' plain name string.
        sortedCarrierDView = ZenneRixData.GetSortedCarrierList()
        For Each drv As DataRowView In sortedCarrierDView
            Dim strCarr As String = Convert.ToString(drv.Row.Item("CarrierName"))
            Dim vli As New ValueListItem(strCarr)
            vli.CheckState = System.Windows.Forms.CheckState.Unchecked
            CarrierCombo.ValueList.ValueListItems.Add(vli)
        Next

        'Adding item vars to the search options
        Dim decItemVars As Integer = 3
        ' Controls are stacked with a 3-pixel gap: the first sits at y = 3, and a control whose
        ' Bottom is 27 puts the next one at 27 + 3 = 30.
        Dim dOffset As Integer = decItemVars
        Dim itemVars As IntraVarDescriptionCollection = ZenneRixData.GetItemVars()

        For Each ivd As IntraVarDescription In itemVars

            ' Disabled variables get no control and no dictionary entry, so the setter later skips
            ' any saved value for them.
            If Not ivd.Enabled Then
                Continue For
            Else
                Dim searchControl As New IntraVarSearchControl
                searchControl.VarName = ivd
                Dim dvVarValues As DataView = ZenneRixData.GetItemVarValues(ivd.Id)
                ' The columns are looked up by name, so the value view must contain DisplayText
                ' and DataValue; a missing column gives Nothing and reading ColumnName would
                ' throw.
                searchControl.VarValuesDisplayMember = dvVarValues.Table.Columns("DisplayText").ColumnName
                searchControl.VarValuesValueMember = dvVarValues.Table.Columns("DataValue").ColumnName
                searchControl.VarValues = dvVarValues
                searchControl.Location = New System.Drawing.Point(0, dOffset)
                PackageInfoPanel.ClientArea.Controls.Add(searchControl)
                ' Dictionary.Add throws on a repeated Id, so each variable Id must occur only once
                ' in the collection.
                _hshItemVarControls.Add(ivd.Id, searchControl)
                dOffset = searchControl.Bottom
                dOffset = dOffset + decItemVars
            End If
        Next

        ' History variables use the same 3-pixel stacking in the notes panel, starting again at y
        ' = 3.
        Dim decHistVars As Integer = 3
        Dim hOffset As Integer = decHistVars
        Dim historyVars As IntraVarDescriptionCollection = ZenneRixData.GetHistoryVars()

        For Each ivd As IntraVarDescription In historyVars

            If Not ivd.Enabled Then
                Continue For
            Else
                Dim searchControl As New IntraVarSearchControl
                searchControl.VarName = ivd
                'Get a list of possible choices
                Dim dvVarValues As DataView = ZenneRixData.GetHistoryVarValues(ivd.Id)
                ' Only a display member is set for history values, from the HistoryVarValueName
                ' column; no value member is assigned.
                searchControl.VarValuesDisplayMember = dvVarValues.Table.Columns("HistoryVarValueName").ColumnName
                searchControl.VarValues = dvVarValues
                searchControl.Location = New System.Drawing.Point(0, hOffset)
                NotesInfoPanel.Controls.Add(searchControl)
                _hshHistoryVarControls.Add(ivd.Id, searchControl)
                hOffset = searchControl.Bottom
                hOffset = hOffset + decHistVars
            End If
        Next

        ' Recipient variables are stacked in the person/place panel and receive no list of allowed
        ' values.
        Dim decRecipVars As Integer = 3
        Dim rOffset As Integer = decRecipVars
        Dim recipVars As IntraVarDescriptionCollection = ZenneRixData.GetRecipVars()

        For Each ivd As IntraVarDescription In recipVars

            If Not ivd.Enabled Then
                Continue For
            Else
                Dim searchControl As New IntraVarSearchControl
                searchControl.VarName = ivd
                searchControl.Location = New System.Drawing.Point(0, rOffset)
                PeoplePlaceInfoPanel.Controls.Add(searchControl)
                _hshRecipVarControls.Add(ivd.Id, searchControl)
                rOffset = searchControl.Bottom
                rOffset = rOffset + decRecipVars
            End If
        Next

    End Sub

    ''' <summary>
    ''' Each read builds a new criteria object from the current control state, so a returned object
    ''' does not follow later edits.
    ''' </summary>
    Public Property GeneralSearchCriteria() As GeneralSearchCriteria
        Get
            Return BuildCriteriaObject()
        End Get
        Set(ByVal value As GeneralSearchCriteria)

            ' Clearing first makes the control match only the new value, so checks and texts left
            ' over from an earlier search cannot remain; a Nothing value leaves the control empty.
            Clear()

            If value Is Nothing Then Exit Property

            txtAssetId.Text = value.AssetId
            txtParentId.Text = value.ParentId
            DateRangeControl1.DateRange = value.DateRange
            cboRecipSearchType.Value = value.RecipSearchType

            'Set the carrier selection
            If value.Carriers IsNot Nothing Then
                ' Each saved carrier is compared case-insensitively against every list item and
                ' checks any match; names not in the list are dropped without error.
                For Each strCarrier As String In value.Carriers
                    For Each listItem As Infragistics.Win.ValueListItem In CarrierCombo.ValueList.ValueListItems
                        If String.Equals(DirectCast(listItem.DataValue, String), strCarrier, StringComparison.CurrentCultureIgnoreCase) Then
                            listItem.CheckState = System.Windows.Forms.CheckState.Checked
                        End If
                    Next
                Next
            End If
            CarrierNOTCheckBox.Checked = value.InvertCarrierSelection

            'Set the status selection
            If value.Statuses IsNot Nothing Then
                ' Statuses are restored with the same case-insensitive matching as carriers.
                For Each strStatus As String In value.Statuses
                    For Each listItem As Infragistics.Win.ValueListItem In StatusCombo.ValueList.ValueListItems
                        If String.Equals(DirectCast(listItem.DataValue, String), strStatus, StringComparison.CurrentCultureIgnoreCase) Then
                            listItem.CheckState = System.Windows.Forms.CheckState.Checked
                        End If
                    Next
                Next
            End If
            StatusNOTCheckBox.Checked = value.InvertStatusSelection

            ' Resolves the owner and current IDs to names where possible; the view state is
            ' refreshed afterwards so resolved fields turn read-only with a Clear button.
            UpdateEmpIdControl(txtOwnerId, value.OwnerId)
            txtOwnerName.Text = value.OwnerName

            UpdateEmpIdControl(txtCurrentId, value.CurrentId)
            txtCurrentName.Text = value.CurrentName

            UpdateEmpIdViewState()

            'Add ItemVar stuff
            For Each kvp As KeyValuePair(Of Integer, SearchValue) In value.ItemVars
                ' Entries with no SearchValue, or whose variable Id has no control, are ignored.
                If kvp.Value Is Nothing Then Continue For

                Dim varId As Integer = kvp.Key
                Dim varValue As SearchValue = kvp.Value

                If _hshItemVarControls.ContainsKey(varId) Then
                    Dim searchControl As IntraVarSearchControl = _hshItemVarControls(varId)
                    searchControl.ComparisonType = varValue.ComparisonType
                    searchControl.Value = Convert.ToString(varValue.Value)
                End If
            Next

            'Add HistoryVar stuff
            For Each kvp As KeyValuePair(Of Integer, SearchValue) In value.HistoryVars
                If kvp.Value Is Nothing Then Continue For

                Dim varId As Integer = kvp.Key
                Dim varValue As SearchValue = kvp.Value

                If _hshHistoryVarControls.ContainsKey(varId) Then
                    Dim searchControl As IntraVarSearchControl = _hshHistoryVarControls(varId)
                    searchControl.ComparisonType = varValue.ComparisonType
                    searchControl.Value = Convert.ToString(varValue.Value)
                End If
            Next


            ' Recipient variables are read from OwnerRecipVars, the same collection
            ' BuildCriteriaObject writes them to.
            For Each kvp As KeyValuePair(Of Integer, SearchValue) In value.OwnerRecipVars
                If kvp.Value Is Nothing Then Continue For

                Dim varId As Integer = kvp.Key
                Dim varValue As SearchValue = kvp.Value

                If _hshRecipVarControls.ContainsKey(varId) Then
                    Dim searchControl As IntraVarSearchControl = _hshRecipVarControls(varId)
                    searchControl.ComparisonType = varValue.ComparisonType
                    searchControl.Value = Convert.ToString(varValue.Value)
                End If
            Next

        End Set
    End Property

    ''' <summary>
    ''' Puts an employee ID into an editor: the name is shown when GetRecipientName finds one,
    ''' otherwise the raw ID is shown editable; an empty ID leaves the editor blank.
    ''' </summary>
    Private Sub UpdateEmpIdControl(ByVal empIdControl As UltraTextEditor, ByVal empId As String)

        empIdControl.Clear()
        If String.IsNullOrEmpty(empId) Then Return
        Dim empName As String = ZenneRixData.GetRecipientName(empId)
        If String.IsNullOrEmpty(empName) Then
            ' With no name found, Tag stays Nothing, so GetEmpIdValue later returns this typed
            ' text and the field remains editable.
            empIdControl.Text = empId
        Else
            ' Text is set before Tag because changing the text of the ID editors runs
            ' txtEmpIdFiled_ValueChanged, which clears Tag; reversing the order would lose the ID.
            empIdControl.Text = empName
            empIdControl.Tag = empId
        End If

    End Sub

    ''' <summary>
    ''' Returns the resolved ID held in Tag when present, otherwise whatever the user typed.
    ''' </summary>
    Private Function GetEmpIdValue(ByVal empIdControl As UltraTextEditor) As String
        If empIdControl.Tag IsNot Nothing Then Return DirectCast(empIdControl.Tag, String)
        Return empIdControl.Text
    End Function

    ''' <summary>
    ''' Copies every control into a new GeneralSearchCriteria; status and carrier arrays are empty,
    ''' not Nothing, when nothing is checked.
    ''' </summary>
    Private Function BuildCriteriaObject() As GeneralSearchCriteria

        Dim generalCriteria As New GeneralSearchCriteria

        ' Marks the criteria with the name "General".
        generalCriteria.Name = "General"

        generalCriteria.AssetId = txtAssetId.Text
        generalCriteria.ParentId = txtParentId.Text
        generalCriteria.DateRange = DateRangeControl1.DateRange

        Dim statuses As New List(Of String)
        For Each listItem As Infragistics.Win.ValueListItem In StatusCombo.ValueList.ValueListItems
            If listItem.CheckState = System.Windows.Forms.CheckState.Checked Then
                statuses.Add(Convert.ToString(listItem.DataValue)) 'If the status is checked, add it to the list
            End If
        Next
        generalCriteria.Statuses = statuses.ToArray
        generalCriteria.InvertStatusSelection = StatusNOTCheckBox.Checked

        Dim carriers As New List(Of String)
        For Each listItem As Infragistics.Win.ValueListItem In CarrierCombo.ValueList.ValueListItems
            If listItem.CheckState = System.Windows.Forms.CheckState.Checked Then
                carriers.Add(Convert.ToString(listItem.DataValue))   'If the carrier is checked, add it to the list
            End If
        Next
        generalCriteria.Carriers = carriers.ToArray
        generalCriteria.InvertCarrierSelection = CarrierNOTCheckBox.Checked

        ' For the ID editors the resolved ID is used, not the shown name; the name editors
        ' contribute only their text, even after a selection from the dialog.
        generalCriteria.OwnerId = GetEmpIdValue(txtOwnerId)
        generalCriteria.OwnerName = txtOwnerName.Text

        generalCriteria.CurrentId = GetEmpIdValue(txtCurrentId)
        generalCriteria.CurrentName = txtCurrentName.Text

        ' Only variables whose control reports a search value are added, keyed by variable Id,
        ' each with its value and comparison type.
        For Each kvp As KeyValuePair(Of Integer, IntraVarSearchControl) In _hshItemVarControls
            If kvp.Value.HasSearchValue Then
                generalCriteria.ItemVars(kvp.Key) = New SearchValue(kvp.Value.Value, kvp.Value.ComparisonType)
            End If
        Next

        For Each kvp As KeyValuePair(Of Integer, IntraVarSearchControl) In _hshHistoryVarControls
            If kvp.Value.HasSearchValue Then
                generalCriteria.HistoryVars(kvp.Key) = New SearchValue(kvp.Value.Value, kvp.Value.ComparisonType)
            End If
        Next

        For Each kvp As KeyValuePair(Of Integer, IntraVarSearchControl) In _hshRecipVarControls
            If kvp.Value.HasSearchValue Then
                generalCriteria.OwnerRecipVars(kvp.Key) = New SearchValue(kvp.Value.Value, kvp.Value.ComparisonType)
            End If
        Next

        ' The combo's value is always one of the enum members added in the constructor, so the
        ' cast holds.
        generalCriteria.RecipSearchType = DirectCast(Me.cboRecipSearchType.Value, BasicSearchCriteria.RecipientSearchType)

        Return generalCriteria

    End Function

    ''' <summary>
    ''' Interface view of the same data; the setter passes the value to the GeneralSearchCriteria
    ''' property, so it must be Nothing or convertible to that type.
    ''' </summary>
    Public Property Criteria() As SearchCriteria Implements ISearchCriteriaControl.Criteria
        Get
            Return GeneralSearchCriteria
        End Get
        Set(ByVal value As SearchCriteria)
            GeneralSearchCriteria = value
        End Set
    End Property

    ''' <summary>
    ''' Resets every field, both NOT boxes and all variable controls; the view state is refreshed
    ''' last so ID fields become editable again with a Search button.
    ''' </summary>
    Public Sub Clear() Implements ISearchCriteriaControl.Clear

        txtAssetId.Clear()
        txtParentId.Clear()
        DateRangeControl1.Clear()
        StatusCombo.Clear()
        CarrierCombo.Clear()
        StatusNOTCheckBox.Checked = False
        CarrierNOTCheckBox.Checked = False
        txtOwnerName.Clear()
        txtOwnerId.Clear()
        txtCurrentName.Clear()
        txtCurrentId.Clear()

        For Each kvp As KeyValuePair(Of Integer, IntraVarSearchControl) In _hshItemVarControls
            kvp.Value.Clear()
        Next

        For Each kvp As KeyValuePair(Of Integer, IntraVarSearchControl) In _hshHistoryVarControls
            kvp.Value.Clear()
        Next

        For Each kvp As KeyValuePair(Of Integer, IntraVarSearchControl) In _hshRecipVarControls
            kvp.Value.Clear()
        Next

        UpdateEmpIdViewState()

    End Sub

    ''' <summary>
    ''' This control always reports the General search type.
    ''' </summary>
    Public ReadOnly Property SearchType() As SearchType Implements ISearchCriteriaControl.SearchType
        Get
            Return SearchType.General
        End Get
    End Property

    ''' <summary>
    ''' Builds a snapshot of the criteria; an invalid date range fails first, even when other
    ''' criteria are filled in, and otherwise any single criterion with a value is enough.
    ''' </summary>
    Public Function IsValidSearch(ByVal bShowMessage As Boolean) As Boolean Implements ISearchCriteriaControl.IsValidSearch
        Dim generalCriteria As GeneralSearchCriteria = GeneralSearchCriteria
        ' With bShowMessage False, the check fails without showing a message box.
        If Not DateRangeControl1.IsValid Then
            If bShowMessage Then MessageBoxHelper.ShowInvalidSearchMessage("You have an invalid date specified.")
            Return False
        ElseIf SearchCriteria.HasValue(generalCriteria.AssetId) _
            OrElse SearchCriteria.HasValue(generalCriteria.Carriers) _
            OrElse SearchCriteria.HasValue(generalCriteria.DestinationName) _
            OrElse SearchCriteria.HasValue(generalCriteria.HistoryVars) _
            OrElse SearchCriteria.HasValue(generalCriteria.ItemVars) _
            OrElse SearchCriteria.HasValue(generalCriteria.OwnerId) _
            OrElse SearchCriteria.HasValue(generalCriteria.OwnerName) _
            OrElse SearchCriteria.HasValue(generalCriteria.CurrentId) _
            OrElse SearchCriteria.HasValue(generalCriteria.CurrentName) _
            OrElse SearchCriteria.HasValue(generalCriteria.OwnerRecipVars) _
            OrElse SearchCriteria.HasValue(generalCriteria.ParentId) _
            OrElse SearchCriteria.HasValue(generalCriteria.Statuses) _
            OrElse SearchCriteria.HasValue(generalCriteria.DateRange) Then
            Return True
        Else
            If bShowMessage Then MessageBoxHelper.ShowInvalidSearchMessage("No search criteria are specified.")
            Return False
        End If
    End Function

    ''' <summary>
    ''' Writes the check box state straight to the client setting, which txtAssetId_Leave reads when
    ''' deciding whether to process.
    ''' </summary>
    Private Sub cbProcessCarrierRelationship_CheckedChanged(sender As Object, e As EventArgs) Handles cbProcessCarrierRelationship.CheckedChanged
        ZenneRixData.GetClientSettings.Misc.SearchProcessCarrierRelationship = cbProcessCarrierRelationship.Checked
    End Sub

    ''' <summary>
    ''' When the field loses focus with non-blank text and the setting is on, replaces the asset ID
    ''' with its processed form and marks the border when the value changed.
    ''' </summary>
    Private Sub txtAssetId_Leave(sender As Object, e As EventArgs) Handles txtAssetId.Leave
        If _bCarrRelAlreadyProcessed Then Exit Sub
        If String.IsNullOrEmpty(txtAssetId.Text.Trim) Then Exit Sub
        If ZenneRixData.GetClientSettings.Misc.SearchProcessCarrierRelationship Then
            Dim strOrig As String = txtAssetId.Text
            Try
                Dim strProcessedAssetId As String = ZenneRixData.ProcessCarrierRelationship(strOrig)
                ' A result that differs only in case is treated as unchanged, so the text and
                ' border are left alone.
                If Not String.Equals(strProcessedAssetId, strOrig, StringComparison.OrdinalIgnoreCase) Then
                    'Inform the user by changing color
                    txtAssetId.Text = strProcessedAssetId
                    txtAssetId.Appearance.BorderColor = BORDERCOLOR_PROCESSEDREL
                    txtAssetId.Appearance.BorderColor2 = BORDERCOLOR_PROCESSEDREL
                    txtAssetId.BorderStyle = Infragistics.Win.UIElementBorderStyle.SolidFill
                End If
                ' Set after any replacement so leaving the field again does not process it a
                ' second time; after a failure the flag stays False and the next Leave tries
                ' again.
                _bCarrRelAlreadyProcessed = True
            Catch ex As Exception
                LoggingHandler.DisplayAndHandleError(ex, "An error occurred processing a Carrier Relationship.")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Any change to the asset ID, typed or assigned, allows processing again and removes the
    ''' highlight.
    ''' </summary>
    Private Sub txtAssetId_ValueChanged(sender As Object, e As EventArgs) Handles txtAssetId.ValueChanged
        _bCarrRelAlreadyProcessed = False
        txtAssetId.Appearance.ResetBorderColor()
        txtAssetId.ResetBorderStyle()
    End Sub

    ''' <summary>
    ''' Syncs the check box with the stored setting each time the panel is shown.
    ''' </summary>
    Public Sub OnShow() Implements ISearchCriteriaControl.OnShow
        cbProcessCarrierRelationship.Checked = ZenneRixData.GetClientSettings.Misc.SearchProcessCarrierRelationship
    End Sub

    ''' <summary>
    ''' One handler for the four ID and name editors; the button Tag decides between opening the
    ''' selector and clearing a resolved entry.
    ''' </summary>
    Private Sub txtEmpIdField_EditorButtonClick(sender As Object, e As EditorButtonEventArgs) Handles txtCurrentName.EditorButtonClick, txtCurrentId.EditorButtonClick, txtOwnerName.EditorButtonClick, txtOwnerId.EditorButtonClick
        Dim btn As Infragistics.Win.UltraWinEditors.EditorButtonBase = e.Button
        Dim editor As UltraTextEditor = DirectCast(sender, UltraTextEditor)

        Dim btnMode As SearchButtonMode = DirectCast(btn.Tag, SearchButtonMode)
        Select Case btnMode
            Case SearchButtonMode.Search
                Using selectorForm As New RecipientLocationSelectorForm

                    selectorForm.StartPosition = FormStartPosition.CenterParent
                    ZenneRixUiHelper.ApplyControlTheme(selectorForm)
                    ' The dialog title reuses the editor's null text, for example "Select "
                    ' followed by the localized owner ID text.
                    selectorForm.Text = "Select " & editor.NullText
                    If selectorForm.ShowDialog(Me) = DialogResult.OK Then

                        Dim strEmpId As String = selectorForm.SelectedEmpID
                        ' The name is shown and the ID kept in Tag; Text comes first because the
                        ' ID editors' ValueChanged handler would otherwise clear the new Tag.
                        editor.Text = selectorForm.SelectedFullName
                        editor.Tag = strEmpId

                        ' Only the ID editors switch to read-only with a Clear button; the name
                        ' editors keep their Search button.
                        If Object.ReferenceEquals(editor, txtOwnerId) OrElse Object.ReferenceEquals(editor, txtCurrentId) Then
                            UpdateEmpIdViewState()
                        End If

                    End If

                End Using
            Case SearchButtonMode.Clear
                ' Clearing the text lets the ValueChanged handler drop the Tag, so the refresh
                ' that follows returns the field to editable Search mode.
                editor.Clear()
                UpdateEmpIdViewState()
        End Select

    End Sub

    ''' <summary>
    ''' Any change to an ID editor's text discards the stored ID, so typed text is never paired with
    ''' an ID resolved earlier.
    ''' </summary>
    Private Sub txtEmpIdFiled_ValueChanged(sender As Object, e As EventArgs) Handles txtCurrentId.ValueChanged, txtOwnerId.ValueChanged
        DirectCast(sender, Control).Tag = Nothing
    End Sub

    ''' <summary>
    ''' Refreshes both ID editors; the name editors have no such state.
    ''' </summary>
    Private Sub UpdateEmpIdViewState()
        UpdateEmpIdViewState(txtOwnerId)
        UpdateEmpIdViewState(txtCurrentId)
    End Sub

    ''' <summary>
    ''' Tag Nothing means the field holds typed text: editable, with a Search button; a Tag means a
    ''' resolved ID: read-only, with a Clear button that empties it.
    ''' </summary>
    Private Sub UpdateEmpIdViewState(ByVal empIdControl As UltraTextEditor)
        If empIdControl.Tag Is Nothing Then
            empIdControl.ReadOnly = False
            Dim btn As Infragistics.Win.UltraWinEditors.EditorButtonBase = empIdControl.ButtonsRight("Search")
            btn.Tag = SearchButtonMode.Search
            btn.Appearance.Image = SharedResourceHelper.Search_Dark_HighContrast_13x13
        Else
            empIdControl.ReadOnly = True
            Dim btn As Infragistics.Win.UltraWinEditors.EditorButtonBase = empIdControl.ButtonsRight("Search")
            btn.Tag = SearchButtonMode.Clear
            btn.Appearance.Image = SharedResourceHelper.ClearEntry_10x10
        End If
    End Sub


End Class
