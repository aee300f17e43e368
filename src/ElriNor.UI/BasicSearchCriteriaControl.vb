' Builds the basic search panel, where a tracking number, an owner ID and an owner name are edited
' and turned into a BasicSearchCriteria. Criteria are read back by GenerateSearchCriteria and
' loaded into the boxes by UpdateControls. The owner ID box can show a resolved name while its Tag
' holds the real ID; a filled Tag makes the box read-only and turns its button into a clear
' button. A tracking number can be rewritten once through the carrier relationship lookup when
' focus leaves its box, and the setting for this is kept in the shared client settings.
Imports Intra
Imports Elvetix.Contracts
Imports Elvetix.Contracts.Data.Search
Imports Elvetix.Contracts.Data.Clients
Imports Elvetix.Core.Win.UI
Imports Infragistics.Win
Imports Intra.Resources.Core
Imports ElriNor.Core

Public Class BasicSearchCriteriaControl
    Implements ISearchCriteriaControl

    ''' <summary>
    ''' Tells the host which search type this control supplies, here always Basic.
    ''' </summary>
    Public ReadOnly Property SearchType As SearchType Implements ISearchCriteriaControl.SearchType
        Get
            Return Elvetix.Contracts.Data.Search.SearchType.Basic
        End Get
    End Property

    ''' <summary>
    ''' Set once the current tracking number has gone through the carrier relationship lookup, so
    ''' that leaving the box again does not process it a second time. It is reset whenever the text
    ''' changes.
    ''' </summary>
    Private _bCarrRelAlreadyProcessed As Boolean = False

    Private ReadOnly BORDERCOLOR_PROCESSEDREL As Color = Color.Orange

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        cbProcessCarrierRelationship.AccessibleName = "Process Carrier Relationship"
        txtAssetId.AccessibleName = ZenneRixData.GetProfileSettings.SpeedConsole.AssetName & " Number"
        txtAssetId.NullText = ZenneRixData.GetProfileSettings.SpeedConsole.AssetName & " #"
        txtOwnerId.AccessibleName = "Owner ID"
        txtOwnerName.AccessibleName = "Owner Name"

        ' Each search button's Tag holds a SearchButtonMode, which the button click handler reads
        ' to choose between opening the selector and clearing the box.
        Dim button As Infragistics.Win.UltraWinEditors.EditorButtonBase = txtOwnerId.ButtonsRight("Search")
        button.Appearance.Image = SharedResourceHelper.Search_Dark_HighContrast_13x13
        button.Tag = SearchButtonMode.Search

        button = txtOwnerName.ButtonsRight("Search")
        button.Appearance.Image = SharedResourceHelper.Search_Dark_HighContrast_13x13
        button.Tag = SearchButtonMode.Search

        lblTrackingNumber.Text = ZenneRixData.GetProfileSettings.SpeedConsole.AssetName & " #:"

        ' Runs after the null texts above are set. InitResourceStrings runs after it and sets its
        ' own texts.
        Elvetix.Core.Win.UI.ZenneRixUiHelper.SetNullTextAppearance(Me)

        Me.InitResourceStrings()
    End Sub

    Private Sub InitResourceStrings()
        Me.gbDestination.Text = ResourceValuesContext.Instance.GetString("destination")
        Me.lblName.Text = ResourceValuesContext.Instance.GetString("Name") & ":"
        Me.txtOwnerName.NullText = ResourceValuesContext.Instance.GetString("destination_name")
        Me.txtOwnerId.NullText = ResourceValuesContext.Instance.GetString("destination_id")
        Me.lblId.Text = ResourceValuesContext.Instance.GetString("id") & ":"
        Me.lblTrackingNumber.Text = ResourceValuesContext.Instance.GetString("tracking_number") & ":"
        Me.txtAssetId.NullText = ResourceValuesContext.Instance.GetString("tracking_number")
        Me.cbProcessCarrierRelationship.Text = ResourceValuesContext.Instance.GetString("process_carrier_relationship")
    End Sub

    ''' <summary>
    ''' The getter builds a new criteria object from the boxes on every read, and the setter loads
    ''' the boxes. Changing the returned object does not change the control.
    ''' </summary>
    Public Property BasicSearchCriteria As BasicSearchCriteria
        Get
            Return GenerateSearchCriteria()
        End Get
        Set(ByVal value As BasicSearchCriteria)
            UpdateControls(value)
        End Set

    End Property

    Public Property Criteria As SearchCriteria Implements ISearchCriteriaControl.Criteria
        Get
            Return BasicSearchCriteria
        End Get
        Set(ByVal value As SearchCriteria)
            ' The value is narrowed to BasicSearchCriteria, so it must be that type or Nothing.
            ' Nothing clears the boxes.
            BasicSearchCriteria = value
        End Set
    End Property

    Public Sub Clear() Implements ISearchCriteriaControl.Clear

        Me.txtAssetId.Clear()
        Me.txtOwnerId.Clear()
        Me.txtOwnerName.Clear()
        ' Clearing the text raises ValueChanged, which drops the stored owner ID. This call then
        ' unlocks the box and puts the search button back.
        Me.UpdateOwnerIdViewState()
    End Sub

    Private Sub UpdateControls(ByVal searchCriteria As BasicSearchCriteria)
        If (searchCriteria Is Nothing) Then
            Me.Clear()
            Return
        End If

        With searchCriteria
            Me.txtAssetId.Text = .AssetId

            Me.txtOwnerName.Text = .OwnerName

            ' Clearing raises txtOwnerId_ValueChanged, which sets Tag to Nothing. The same happens
            ' when Text is set below, so Tag has to be assigned after Text or it would be wiped.
            ' For example, if OwnerId is 1042 and the lookup finds a name, the box shows the name
            ' and Tag keeps 1042.
            Me.txtOwnerId.Clear()
            If (Not String.IsNullOrEmpty(.OwnerId)) Then
                Dim sCustomerName As String = ZenneRixData.GetRecipientName(.OwnerId)
                If (String.IsNullOrEmpty(sCustomerName)) Then
                    Me.txtOwnerId.Text = .OwnerId
                Else
                    Me.txtOwnerId.Text = sCustomerName
                    Me.txtOwnerId.Tag = .OwnerId
                End If
            End If

            Me.UpdateOwnerIdViewState()
        End With
    End Sub

    Private Function GenerateSearchCriteria() As BasicSearchCriteria

        Dim criteria As BasicSearchCriteria = New BasicSearchCriteria()
        criteria.Name = "Basic"
        criteria.AssetId = txtAssetId.Text

        ' A non-null Tag means the visible text is a resolved name, so the real ID comes from Tag.
        ' Otherwise the typed text is taken as the ID itself.
        If (txtOwnerId.Tag IsNot Nothing) Then
            criteria.OwnerId = DirectCast(txtOwnerId.Tag, String)
        Else
            criteria.OwnerId = txtOwnerId.Text
        End If

        criteria.OwnerName = txtOwnerName.Text

        Return criteria

    End Function

    ''' <summary>
    ''' Keeps the owner ID box consistent with its Tag. Without a stored ID the box can be typed in
    ''' and its button searches. With one, the box is locked, because typing would drop the ID, and
    ''' its button clears instead.
    ''' </summary>
    Private Sub UpdateOwnerIdViewState()

        If (Me.txtOwnerId.Tag Is Nothing) Then

            Me.txtOwnerId.ReadOnly = False

            Dim button As Infragistics.Win.UltraWinEditors.EditorButtonBase = txtOwnerId.ButtonsRight("Search")
            button.Tag = SearchButtonMode.Search
            button.Appearance.Image = SharedResourceHelper.Search_Dark_HighContrast_13x13

        Else

            Me.txtOwnerId.ReadOnly = True

            Dim button As Infragistics.Win.UltraWinEditors.EditorButtonBase = txtOwnerId.ButtonsRight("Search")
            button.Tag = SearchButtonMode.Clear
            button.Appearance.Image = SharedResourceHelper.ClearEntry_10x10

        End If

    End Sub

    Public Function IsValidSearch(ByVal bShowMessage As Boolean) As Boolean Implements ISearchCriteriaControl.IsValidSearch
        ' A search is valid when any one of the three boxes has a value. The owner ID box is
        ' checked by its shown text, which may be a resolved name.
        If (SearchCriteria.HasValue(txtAssetId.Text)) Then
            Return True
        ElseIf (SearchCriteria.HasValue(txtOwnerName.Text)) Then
            Return True
        ElseIf (SearchCriteria.HasValue(txtOwnerId.Text)) Then
            Return True
        Else
            If bShowMessage Then MessageBoxHelper.ShowInvalidSearchMessage("No search criteria are specified.")
            Return False
        End If

    End Function

    Private Sub cbProcessCarrierRelationship_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbProcessCarrierRelationship.CheckedChanged
        ' The checkbox writes straight into the shared client settings. OnShow reads the value
        ' back, so the choice carries over to the next time the panel is shown.
        ZenneRixData.GetClientSettings().Misc.SearchProcessCarrierRelationship = cbProcessCarrierRelationship.Checked
    End Sub

    Private Sub txtAssetId_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAssetId.Leave

        ' Processing happens only when the box is left with an unprocessed, non-blank number and
        ' the setting is on.
        If (Not _bCarrRelAlreadyProcessed) Then
            If Not String.IsNullOrEmpty(txtAssetId.Text.Trim) Then
                If (ZenneRixData.GetClientSettings().Misc.SearchProcessCarrierRelationship) Then

                    Dim sRawTrackingNumber As String = txtAssetId.Text

                    Try

                        Dim sProcessedTrackingNumber As String
                        sProcessedTrackingNumber = ZenneRixData.ProcessCarrierRelationship(sRawTrackingNumber)

                        ' A result that differs only in letter case is treated as unchanged and is
                        ' not written back.
                        If (Not String.Equals(sProcessedTrackingNumber, sRawTrackingNumber, StringComparison.OrdinalIgnoreCase)) Then
                            'the tracking # was processed and it was replaced by value returned in sProcessedTrackingNumber
                            txtAssetId.Text = sProcessedTrackingNumber

                            ' Setting Text just above raises ValueChanged, which resets the border
                            ' and the processed flag. The highlight and the flag are therefore set
                            ' after the assignment, or they would be undone at once.
                            txtAssetId.Appearance.BorderColor = BORDERCOLOR_PROCESSEDREL
                            txtAssetId.Appearance.BorderColor2 = BORDERCOLOR_PROCESSEDREL
                            txtAssetId.BorderStyle = UIElementBorderStyle.TwoColor
                        End If

                        ' If the lookup throws, this line is skipped and the flag stays False. The
                        ' next time the box is left, the lookup runs again.
                        _bCarrRelAlreadyProcessed = True

                    Catch ex As Exception
                        LoggingHandler.DisplayAndHandleError(ex, "An error occurred processing a Carrier Relationship.")
                    End Try
                End If
            End If
        End If
    End Sub

    Private Sub txtAssetId_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAssetId.ValueChanged

        ' Any edit, whether typed or set from code, marks the number as unprocessed and removes
        ' the orange border that marks a rewritten value.
        Me._bCarrRelAlreadyProcessed = False

        txtAssetId.Appearance.ResetBorderColor()
        txtAssetId.ResetBorderStyle()
    End Sub

    Public Sub OnShow() Implements ISearchCriteriaControl.OnShow

        ' Setting Checked raises CheckedChanged, which writes the same value back to the settings.
        Me.cbProcessCarrierRelationship.Checked = ZenneRixData.GetClientSettings.Misc.SearchProcessCarrierRelationship

        Me.txtAssetId.Focus()
    End Sub

    ''' <summary>
    ''' One handler serves both owner boxes. The sender tells which editor to fill, and the button's
    ''' Tag picks the action.
    ''' </summary>
    Private Sub txtOwnerId_EditorButtonClick(sender As Object, e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles txtOwnerId.EditorButtonClick,
    txtOwnerName.EditorButtonClick
        Dim editor As Infragistics.Win.UltraWinEditors.UltraTextEditor = CType(sender, Infragistics.Win.UltraWinEditors.UltraTextEditor)
        Dim buttonMode As SearchButtonMode = DirectCast(e.Button.Tag, SearchButtonMode)

        Select Case buttonMode
            Case SearchButtonMode.Search
                Using selector As RecipientLocationSelectorForm = New RecipientLocationSelectorForm()
                    selector.StartPosition = FormStartPosition.CenterParent
                    ZenneRixUiHelper.ApplyControlTheme(selector)
                    selector.Text = String.Concat("Select ", editor.NullText)
                    If (selector.ShowDialog(Me) = DialogResult.OK) Then
                        Dim empID As String = selector.SelectedEmpID
                        editor.Text = selector.SelectedFullName
                        ' Tag is set after Text because changing txtOwnerId's text clears its Tag.
                        ' For the name box, Tag is stored but GenerateSearchCriteria reads only
                        ' its text.
                        editor.Tag = empID

                        ' Only the owner ID box has a locked view state, so only that box is
                        ' refreshed here.
                        If (ReferenceEquals(editor, txtOwnerId)) Then
                            UpdateOwnerIdViewState()
                        End If
                    End If
                End Using

            Case SearchButtonMode.Clear
                editor.Clear()
                ' Clearing the text also clears Tag through ValueChanged, so the refresh unlocks
                ' the box.
                UpdateOwnerIdViewState()

        End Select
    End Sub

    Private Sub txtOwnerId_ValueChanged(sender As Object, e As EventArgs) Handles txtOwnerId.ValueChanged
        ' Any text change drops the resolved owner ID, so the next search uses the typed text as
        ' the ID. Code that sets a resolved name must assign Tag after Text.
        txtOwnerId.Tag = Nothing
    End Sub
End Class
