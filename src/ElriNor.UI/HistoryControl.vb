' Shows one history variable as an editable drop-down of earlier values, with a name label, a lock
' icon and an auto-add icon. The constructor passes the shared variable settings to the
' HistoryVarProperties setter, which binds the combo's list to its VarValues table and subscribes
' to its PropertyChanged event, so each change refreshes only the matching part of the UI. Edits
' flow back when the combo loses focus: the typed text becomes the combined value and may be
' stored as a new history value. Context menu tools and both icons write the locked and auto-add
' flags back to the shared settings.
Imports Elvetix.Contracts.Security
Imports Elvetix.Core.Win.UI
Imports Elvetix.Core
Imports ElriNor.Core
Imports ElriNor.DataModels
Imports Elvetix.Core.AdvancedRelationships.ActionType

Public Class HistoryControl
  Inherits PickPanel
  Private _historyVarProperties As IntraVarShared
  Private _historyVar As HistoryVar = Nothing

  Public Sub New(historyVarProperties As IntraVarShared)
    ' The check runs before InitializeComponent, and later members read HistoryVarProperties
    ' without null checks.
    If historyVarProperties Is Nothing Then
      Throw New ArgumentNullException
    End If
    InitializeComponent()
    ' The auto-add tool is shown only to users who hold the history-keywords role; UpdateSecurity
    ' repeats the same check.
    HistoryControlContextMenu.Tools("AutoAdd").SharedProps.Visible = ZenneRixUserPrincipal.Current.IsInRole(ZenneRixAccessFunctions.HISTORY_LISTS_KEYWORDS)

    HistoryCombo.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
    Font = GlobalLibrary.UserFont
    HistoryCombo.DisplayLayout.Bands(0).ColHeadersVisible = False
    BackColor = Color.Transparent

    LockedIcon.Image = Elvetix.Core.Win.UI.SharedResourceHelper.Lock_Small
    AutoAddIcon.Image = FontIcons.IconFontHelper.CreateImage2("{mao-add-circle}", 16, 16, Color.Green, Color.White)
    ' Typed entries are capped at 50 characters.
    HistoryCombo.MaxLength = 50
    ' Columns that arrive with the data source stay hidden; InitializeLayout then shows only the
    ' value-name column.
    HistoryCombo.DisplayLayout.NewColumnLoadStyle = Infragistics.Win.UltraWinGrid.NewColumnLoadStyle.Hide

    ' Assigning through the property runs the binding and subscription code, and because the field
    ' is still Nothing the reference check in the setter passes.
    Me.HistoryVarProperties = historyVarProperties
  End Sub

  Private Sub CleanupResources()
    If _historyVarProperties IsNot Nothing Then RemoveHandler _historyVarProperties.PropertyChanged, AddressOf HistoryVar_PropertyChanged
    If _historyVar IsNot Nothing Then RemoveHandler _historyVar.PropertyChanged, AddressOf HistoryVar_PropertyChanged
  End Sub

  Private Sub UpdateSecurity()
    HistoryControlContextMenu.Tools("AutoAdd").SharedProps.Visible = ZenneRixUserPrincipal.Current.IsInRole(ZenneRixAccessFunctions.HISTORY_LISTS_KEYWORDS)
  End Sub

  Private Property HistoryVarProperties As IntraVarShared
    Get
      Return _historyVarProperties
    End Get
    Set(ByVal value As IntraVarShared)
      ' Assigning the same object again does nothing, so AddHandler never runs twice for one
      ' object and each change event triggers its update only once.
      If Not ReferenceEquals(value, HistoryVarProperties) Then
        If _historyVarProperties IsNot Nothing Then
          RemoveHandler _historyVarProperties.PropertyChanged, AddressOf HistoryVar_PropertyChanged
        End If
        _historyVarProperties = value
        ' The Update calls run before the data source is set, so the label, enablement and icons
        ' reflect the new settings first.
        UpdateNameLabel()
        UpdateEnabledState()
        UpdateAutoAddState()
        UpdateLockedState()
        UpdateCanEditValueState()

        HistoryCombo.DataSource = _historyVarProperties.VarValues
        ' If the table has no HistoryVarValueName column, the lookup yields Nothing and this line
        ' throws.
        HistoryCombo.DisplayMember = _historyVarProperties.VarValues.Table.Columns("HistoryVarValueName").ColumnName
        ' Display and value use the same column, so the combo's Value is the chosen text itself.
        HistoryCombo.ValueMember = _historyVarProperties.VarValues.Table.Columns("HistoryVarValueName").ColumnName
        AddHandler _historyVarProperties.PropertyChanged, AddressOf HistoryVar_PropertyChanged
      End If
    End Set
  End Property

  Public Property HistoryVar As HistoryVar
    Get
      Return _historyVar
    End Get
    Set(ByVal value As HistoryVar)
      ' The old variable is unsubscribed before it is replaced, so it no longer drives this
      ' control; Nothing is accepted and leaves the control unsubscribed.
      If _historyVar IsNot Nothing Then
        RemoveHandler _historyVar.PropertyChanged, AddressOf HistoryVar_PropertyChanged
      End If
      _historyVar = value
      ' The combo is refreshed immediately instead of waiting for a change event.
      UpdateValue()
      If _historyVar IsNot Nothing Then
        AddHandler _historyVar.PropertyChanged, AddressOf HistoryVar_PropertyChanged
      End If
    End Set
  End Property

  ''' <summary>
  ''' Both the settings object and the HistoryVar use this handler, and every branch reads from
  ''' HistoryVarProperties no matter which object raised the event; property names not listed are
  ''' ignored.
  ''' </summary>
  Private Sub HistoryVar_PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
    Select Case e.PropertyName
      Case "Name" : UpdateNameLabel()
      Case "Enabled" : UpdateEnabledState()
      Case "CombinedValue" : UpdateValue()
      Case "IsLocked" : UpdateLockedState()
      Case "IsAutoAdd" : UpdateAutoAddState()
      Case "CanEditValue" : UpdateCanEditValueState()
    End Select
  End Sub

  Private Sub UpdateNameLabel()
    AccessibleName = HistoryVarProperties.Name
    HistoryCombo.AccessibleName = HistoryVarProperties.Name
    HistoryNameLabel.Text = HistoryVarProperties.Name
  End Sub

  Private Sub UpdateEnabledState()
    Enabled = HistoryVarProperties.Enabled
  End Sub

  Private Sub UpdateValue()
    HistoryCombo.Value = HistoryVarProperties.CombinedValue
  End Sub

  Private Sub UpdateLockedState()
    If HistoryVarProperties.IsLocked Then
      LockedIcon.Image = Elvetix.Core.Win.UI.SharedResourceHelper.Lock_Small
      HistoryCombo.Appearance.Image = Elvetix.Core.Win.UI.SharedResourceHelper.Lock_Small
    Else
      ' The unlocked state shows an open-lock glyph in the disabled colour.
      LockedIcon.Image = FontIcons.IconFontHelper.CreateImage2("{fas-unlock}", 16, 15, ZenneRixUiHelper.DisabledColor, Color.White)
      HistoryCombo.Appearance.Image = Nothing
    End If
  End Sub

  Private Sub UpdateCanEditValueState()
    HistoryCombo.Enabled = HistoryVarProperties.CanEditValue()
  End Sub

  Private Sub UpdateAutoAddState()
    If HistoryVarProperties.IsAutoAdd Then
      AutoAddIcon.Image = FontIcons.IconFontHelper.CreateImage2("{mao-add-circle}", 16, 16, Color.Green, Color.White)
    Else
      AutoAddIcon.Image = FontIcons.IconFontHelper.CreateImage2("{mao-add-circle}", 16, 16, ZenneRixUiHelper.DisabledColor, Color.White)
    End If
  End Sub

  Private Sub HistoryControlContextMenu_ToolClick(sender As Object, e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles HistoryControlContextMenu.ToolClick
    Select Case e.Tool.Key
      ' Only the "Locked" and "AutoAdd" state buttons are handled, and their Checked flag is
      ' written to the settings; other keys are ignored.
      Case "Locked" : HistoryVarProperties.IsLocked = DirectCast(e.Tool, Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked
      Case "AutoAdd" : HistoryVarProperties.IsAutoAdd = DirectCast(e.Tool, Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked
    End Select
  End Sub

  Public Sub AutoAddHistoryVar()

  End Sub

  Public Sub ResetContextMenu()
    ' Clearing the context menu key and then setting it again reattaches the "ContextMenu" popup
    ' to this control.
    HistoryControlContextMenu.SetContextMenuUltra(Me, Nothing)
    HistoryControlContextMenu.SetContextMenuUltra(Me, "ContextMenu")
  End Sub

  Private Sub HistoryCombo_BeforeDropDown(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles HistoryCombo.BeforeDropDown
    ' The drop-down is widened to at least the combo's width, and a wider list is left as it is;
    ' for example, a combo of 120 with a drop-down of 80 gives 120.
    If HistoryCombo.DropDownWidth < HistoryCombo.Width Then
      HistoryCombo.DropDownWidth = HistoryCombo.Width
    End If
  End Sub

  Private Sub HistoryCombo_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles HistoryCombo.InitializeLayout
    Dim band = e.Layout.Bands(0)

    band.Columns(_historyVarProperties.VarValues.Table.Columns("HistoryVarValueName").ColumnName).Hidden = False

    ' Column widths are sized from the visible rows only.
    band.PerformAutoResizeColumns(False, Infragistics.Win.UltraWinGrid.PerformAutoSizeType.VisibleRows)
  End Sub

  Private Sub HistoryCombo_Leave(sender As Object, e As EventArgs) Handles HistoryCombo.Leave
    ' Leaving the combo commits its text even when empty, but only non-empty text is recorded in
    ' history.
    HistoryVarProperties.CombinedValue = HistoryCombo.Text
    If Not String.IsNullOrEmpty(HistoryCombo.Text) Then
      If HistoryVarProperties.IsAutoAdd Then
        ' With auto-add on, the text is stored with False as the last argument; otherwise it is
        ' stored with True only when the client setting CacheInfoVarsEnabled is on.
        ZenneRixData.AddHistoryVarValue(HistoryVarProperties.Id, HistoryCombo.Text, False)
      Else
        If ZenneRixData.GetClientSettings.Main.CacheInfoVarsEnabled Then
          ZenneRixData.AddHistoryVarValue(HistoryVarProperties.Id, HistoryCombo.Text, True)
        End If
      End If
    End If
  End Sub

  Private Sub HistoryCombo_Click(sender As Object, e As EventArgs) Handles HistoryCombo.Click
    HistoryCombo.Textbox.SelectAll()
  End Sub

  Private Sub AutoAddIcon_Click(sender As Object, e As EventArgs) Handles AutoAddIcon.Click
    ' The icon click goes through the menu handler with the matching tool, so both paths set the
    ' flag the same way.
    HistoryControlContextMenu_ToolClick(New Object, New Infragistics.Win.UltraWinToolbars.ToolClickEventArgs(HistoryControlContextMenu.Tools("AutoAdd"), Nothing))
  End Sub

  Private Sub LockedIcon_Click(sender As Object, e As EventArgs) Handles LockedIcon.Click
    HistoryControlContextMenu_ToolClick(New Object, New Infragistics.Win.UltraWinToolbars.ToolClickEventArgs(HistoryControlContextMenu.Tools("Locked"), Nothing))
  End Sub

  Private Sub HistoryCombo_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles HistoryCombo.InitializeRow
    ' When IsTemp is true or false the row gets one of two fixed colours; when it is DBNull the
    ' default back colour is restored.
    Dim val = e.Row.GetCellValue("IsTemp")
    If Not Convert.IsDBNull(val) Then
      If CBool(val) Then
        e.Row.Appearance.BackColor = Color.FromArgb(229, 227, 220)
      Else
        e.Row.Appearance.BackColor = Color.FromArgb(102, 255, 112)
      End If
    Else
      ' Resetting keeps an earlier colour from staying when the row is initialized again.
      e.Row.Appearance.ResetBackColor()
    End If
  End Sub

  Overloads Sub FocusInputControl(selectionType As FocusDesktopFieldAction.SelectionType)
    ' The panel is focused first and then the combo, so the selection helper works on the combo's
    ' text.
    Me.Focus()
    HistoryCombo.Focus()
    AdvRelProcessor.SelectText(HistoryCombo, selectionType)
  End Sub

#Region " BaseControl implementation for the history var"

  ''' <summary>
  ''' The main input control of the combo.
  ''' </summary>
  ''' <returns>The main input control</returns>
  <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
  Public ReadOnly Property BaseControl As Control
    Get
      ' Exposes the combo as the input control for code that works with panels generically.
      Return HistoryCombo
    End Get
  End Property

#End Region

End Class
