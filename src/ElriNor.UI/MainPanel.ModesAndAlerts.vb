Imports System.ComponentModel
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinDock
Imports Infragistics.Win.UltraWinToolbars
Imports Elvetix.Core
Imports Elvetix.Core.Configuration.Settings
Imports System.Media
Imports Elvetix.Contracts.Data.Flags
Imports Infragistics.Win.Misc
Imports Elvetix.Contracts.Data.Asset
Imports Elvetix.Core.Lookup
Imports Elvetix.Core.Win.UI
Imports Intra.Resources.Core
Imports ElriNor.Core
Imports ElriNor.DataModels
Imports Intra
Imports ElriNor

Partial Public Class MainPanel
  Inherits System.Windows.Forms.UserControl

#Region "DockablePanes"
#End Region

  ''' <summary>
  ''' Dock manager and panel layout stay suspended for the whole switch and resume near the end, so
  ''' the many Show, Hide and layout calls repaint once. StoreCurrentLayout and InitializeStatusVars
  ''' run before the mode is assigned, so they see the previous mode.
  ''' </summary>
  Private Sub SwitchReceiveSortPanel(ByVal mode As Contracts.Data.Asset.DesktopClientProcessType)
    Me.MainPanelDockManager.SuspendLayout()

    Me.SuspendLayout()

    StoreCurrentLayout()

    InitializeStatusVars()

    ' Each non-error branch assigns AssetManifest.Current.Mode itself. The Error branch does not,
    ' so the check further down compares against whatever mode was current before this call.
    Select Case mode
      Case Contracts.Data.Asset.DesktopClientProcessType.Receive
        AssetManifest.Current.Mode = Contracts.Data.Asset.DesktopClientProcessType.Receive

        Me.ReceiveSortControlPanel.ClearAllData()
        AssetManifest.Current.OwnerId = String.Empty
        AssetManifest.Current.DestinationId = String.Empty

        Me.StatusComboBox.Show()
        Me.StatusLabel.Show()
        Me.ParentIdControl1.Show()
        Me.CustomCarrierControl1.Show()
        Me.SubmitButton.Show()
        Me.ClearAllButton.Show()

        If todoDockableControlPane IsNot Nothing Then
          todoDockableControlPane.Close()
        End If

        ReceiveSortControlPanel.Show()
        ReceiveSortControlPanel.SortActivated = False
        ReceiveSortControlPanel.RefreshView()

        MainPanelDockManager.FlyIn(False)
        Me.SwitchLabelText(Contracts.Data.Asset.DesktopClientProcessType.Receive)

        Asset.UpdateDefaultItemVars(Contracts.Data.Asset.DesktopClientProcessType.Receive)

      Case Contracts.Data.Asset.DesktopClientProcessType.Sort
        AssetManifest.Current.Mode = Contracts.Data.Asset.DesktopClientProcessType.Sort

        Me.ReceiveSortControlPanel.ClearAllData()

        Me.StatusComboBox.Show()
        Me.StatusLabel.Show()
        Me.ParentIdControl1.Show()
        Me.CustomCarrierControl1.Show()
        Me.SubmitButton.Show()
        Me.ClearAllButton.Show()

        ReceiveSortControlPanel.Show()
        ReceiveSortControlPanel.SortActivated = True
        ReceiveSortControlPanel.RefreshView()

        MainPanelDockManager.FlyIn(False)
        Me.SwitchLabelText(Contracts.Data.Asset.DesktopClientProcessType.Sort)

        ' This disables parent id input, but the per-screen ParentIdEnabled setting assigned below
        ' overrides it whenever the mode is not Error.
        ParentIdControl1.InputEnabled = False
        ParentIdControl1.Clear()

        If Me.todoDockableControlPane IsNot Nothing Then
          todoDockableControlPane.Close()
        End If

        Asset.UpdateDefaultItemVars(Contracts.Data.Asset.DesktopClientProcessType.Sort)

      Case Contracts.Data.Asset.DesktopClientProcessType.ToDo
        AssetManifest.Current.Mode = Contracts.Data.Asset.DesktopClientProcessType.ToDo

        Me.ReceiveSortControlPanel.ClearAllData()

        Me.StatusComboBox.Show()
        Me.StatusLabel.Show()
        Me.ParentIdControl1.Show()
        Me.CustomCarrierControl1.Show()
        Me.SubmitButton.Show()
        Me.ClearAllButton.Show()

        ReceiveSortControlPanel.Show()
        ReceiveSortControlPanel.SortActivated = True
        ReceiveSortControlPanel.RefreshView()

        MainPanelDockManager.FlyIn(False)
        Me.SwitchLabelText(Contracts.Data.Asset.DesktopClientProcessType.ToDo)

        ParentIdControl1.InputEnabled = False
        ParentIdControl1.Clear()

        StatusComboBox.Text = ZenneRixData.GetClientSettings().Sort.DefaultStatus

        InitToDoControl()
        Asset.UpdateDefaultItemVars(Contracts.Data.Asset.DesktopClientProcessType.Sort)
        Me.SwitchLabelText(Contracts.Data.Asset.DesktopClientProcessType.ToDo)

      Case Contracts.Data.Asset.DesktopClientProcessType.Error
        ' Error mode hides every input control and all dock panes, then warns that the profile
        ' lacks access. The asset name from the profile settings is inserted into the message.
        StatusComboBox.Hide()
        StatusLabel.Hide()
        CustomCarrierControl1.Hide()
        ParentIdControl1.Hide()
        SubmitButton.Hide()
        ClearAllButton.Hide()
        MainPanelDockManager.HideAll()
        ReceiveSortControlPanel.Hide()
        AssetTextBox.Hide()
        AssetLabel.Hide()
        MultiplePanel.Hide()

        MessageBox.Show("You do not have access to Receive, Update and Sort " & ZenneRixData.GetProfileSettings.SpeedConsole.AssetName & "'s.", "Access Denied", MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Select

    If AssetManifest.Current.Mode <> Contracts.Data.Asset.DesktopClientProcessType.Error Then

      ' Per-screen settings are read for the mode just assigned. Each value is stored on the
      ' manifest first and then mirrored into its checkbox, so the UI and
      ' AssetManifest.Current.Settings agree.
      StatusComboBox.Text = ZenneRixData.GetClientSettingsPerScreen(AssetManifest.Current.Mode).DefaultStatus

      Dim settings = ZenneRixData.GetClientSettingsPerScreen(AssetManifest.Current.Mode)

      AssetManifest.Current.Settings.LookupItemVars = settings.LookupItemVarValuesEnabled
      _itemVarLookupEnabledControl.Checked = AssetManifest.Current.Settings.LookupItemVars

      AssetManifest.Current.Settings.ApplyItemVarsToAllItems = settings.ApplyItemVarsToAllItems
      _itemVarApplyToAllControl.Checked = AssetManifest.Current.Settings.ApplyItemVarsToAllItems

      AssetManifest.Current.Settings.ModeSettings.DefaultCurrentId = settings.DefaultCurrentId
      Me.ParentIdControl1.InputEnabled = settings.ParentIdEnabled

      Me.CurrentIdControl1.LabelText = settings.CurrentIdText

    End If

    ' This runs for every mode, including Error, after the per-screen DefaultCurrentId has been
    ' stored.
    AssetManifest.Current.ResetCurrentID()

    ' LoadCurrentScreenLayout reads AssetManifest.Current.Mode, so it must come after the mode is
    ' assigned above.
    LoadCurrentScreenLayout()

    Select Case mode
      Case Contracts.Data.Asset.DesktopClientProcessType.Sort
        ReceiveSortControlPanel.SaveSplitterLocation()
      Case Contracts.Data.Asset.DesktopClientProcessType.ToDo
        ReceiveSortControlPanel.SaveSplitterLocation()
    End Select

    ' A profile with parent-child disabled hides the parent id control even though each mode
    ' branch called Show on it.
    If ZenneRixData.GetProfileSettings.System.ParentChildEnabled = False Then
      Me.ParentIdControl1.Visible = False
    End If

    Me.MainPanelDockManager.ResumeLayout()
    Me.ResumeLayout()

    ' The previous mode is recorded only after the switch completes, so during the switch it still
    ' holds the mode that was active before.
    _prevManifestMode = AssetManifest.Current.Mode

    ' Focus is set last, after layout has resumed, so it lands on controls in their final state.
    SetInitialFocus()

  End Sub
  Private Sub LoadCurrentScreenLayout()
    Dim mode = AssetManifest.Current.Mode
    Dim hasDefaultLayout As Boolean = False
    Dim loadError As Boolean = False

    Dim layout As Global.Elvetix.Core.Win.UI.ElvetixLayoutManager.ElvetixLayout = Nothing

    Select Case mode
      Case Contracts.Data.Asset.DesktopClientProcessType.Receive
        If Global.Elvetix.Core.Win.UI.ElvetixLayoutManager.ElvetixLayoutManager.ReceiveLayout IsNot Nothing Then
          hasDefaultLayout = False
          layout = Global.Elvetix.Core.Win.UI.ElvetixLayoutManager.ElvetixLayoutManager.ReceiveLayout
        Else
          hasDefaultLayout = True
          layout = ScreenLayoutHelper.GetBaseLayoutWithDefault(Global.Elvetix.Core.Win.UI.ElvetixLayoutManager.LayoutType.Receive, loadError)
        End If

      Case Contracts.Data.Asset.DesktopClientProcessType.Sort
        If Global.Elvetix.Core.Win.UI.ElvetixLayoutManager.ElvetixLayoutManager.SortLayout IsNot Nothing Then
          hasDefaultLayout = False
          layout = Global.Elvetix.Core.Win.UI.ElvetixLayoutManager.ElvetixLayoutManager.SortLayout
        Else
          hasDefaultLayout = True
          layout = ScreenLayoutHelper.GetBaseLayoutWithDefault(Global.Elvetix.Core.Win.UI.ElvetixLayoutManager.LayoutType.Sort, loadError)
        End If

      Case Contracts.Data.Asset.DesktopClientProcessType.ToDo
        If Global.Elvetix.Core.Win.UI.ElvetixLayoutManager.ElvetixLayoutManager.ToDoLayout IsNot Nothing Then
          hasDefaultLayout = False
          layout = Global.Elvetix.Core.Win.UI.ElvetixLayoutManager.ElvetixLayoutManager.ToDoLayout
        Else
          hasDefaultLayout = True
          layout = ScreenLayoutHelper.GetBaseLayoutWithDefault(Global.Elvetix.Core.Win.UI.ElvetixLayoutManager.LayoutType.ToDo, loadError)
        End If

    End Select

    ' If applying the layout throws, the error is shown, loadError is set and the built-in default
    ' layout for the mode is applied instead. That second ApplyLayout is not wrapped in its own
    ' Try.
    If layout IsNot Nothing Then
      Try
        Global.Elvetix.Core.Win.UI.ElvetixLayoutManager.ElvetixLayoutManager.ApplyLayout(layout)

      Catch ex As Exception
        LoggingHandler.DisplayAndHandleError(ex, "An error occurred while trying to load your layout.  We will now revert to the default layout for this screen.")

        loadError = True

        Select Case mode
          Case Contracts.Data.Asset.DesktopClientProcessType.Receive
            layout = Global.Elvetix.Core.Win.UI.ElvetixLayoutManager.ElvetixLayoutManager.DefaultReceiveLayout

          Case Contracts.Data.Asset.DesktopClientProcessType.Sort
            layout = Global.Elvetix.Core.Win.UI.ElvetixLayoutManager.ElvetixLayoutManager.DefaultSortLayout

          Case Contracts.Data.Asset.DesktopClientProcessType.ToDo
            layout = Global.Elvetix.Core.Win.UI.ElvetixLayoutManager.ElvetixLayoutManager.DefaultToDoLayout
        End Select

        Global.Elvetix.Core.Win.UI.ElvetixLayoutManager.ElvetixLayoutManager.ApplyLayout(layout)

        ' Forces any pending layout to run after the fallback layout has been applied.
        Me.ResumeLayout(True)
      End Try

    End If

    ' These steps run only when no saved layout existed. For example, in Sort mode with a saved
    ' SortLayout whose apply fails, loadError becomes True, but hasDefaultLayout stays False, so
    ' ShowEnabledDockPanes is not called.
    If hasDefaultLayout = True Then
      If mode = Contracts.Data.Asset.DesktopClientProcessType.Sort Then
        ReceiveSortControlPanel.RecipLocSelectionControl1.SelectedRecipView = ZenneRixData.GetClientSettings().Main.RecipientViewDefault
      End If

      If loadError Then
        ShowEnabledDockPanes()
      End If
    End If
  End Sub

  ''' <summary>
  ''' Takes the screen name from the per-screen settings for the given mode. Refresh repaints at
  ''' once so the new name shows immediately.
  ''' </summary>
  Public Sub SwitchLabelText(ByVal mode As Contracts.Data.Asset.DesktopClientProcessType)
    lblMode.Text = ZenneRixData.GetClientSettingsPerScreen(mode).ScreenName

    Me.Refresh()
  End Sub

  ''' <summary>
  ''' With no signature control, the getter falls through and returns False, and the setter does
  ''' nothing.
  ''' </summary>
  Public Property SignatureTabletEnabled() As Boolean
    Get
      If Me.sigCapControl IsNot Nothing Then Return Me.sigCapControl.SigCapPadEnabled()
    End Get
    Set(ByVal value As Boolean)
      If Me.sigCapControl IsNot Nothing Then Me.sigCapControl.SigCapPadEnabled = value
    End Set
  End Property


  ''' <summary>
  ''' Reapplies the user font and enables or disables the web camera and signature controls from the
  ''' current client settings. It then reinitialises the carrier and scan history controls.
  ''' </summary>
  Public Sub ReinitializeControls()
    Me.Font = GlobalLibrary.UserFont

    Dim currentSettings As ClientSettings = ZenneRixData.GetClientSettings()

    If currentSettings.Misc.WebCameraEnabled = True Then
      InitSnapshotControl()
    Else
      DisableSnapshotControl()
    End If

    If currentSettings.Misc.SignatureEnabled Then
      InitSigCaptureControl()
    Else
      'Disable this control if signature capture is not enabled 
      DisableSigCaptureControl()
    End If

    Me.CustomCarrierControl1.Reinitialize()
    InitScanHistoryControl()

    Me.Refresh()
  End Sub

  ''' <summary>
  ''' True when the current manifest holds at least one asset.
  ''' </summary>
  Public Function HasAssets() As Boolean
    If AssetManifest.Current.Count > 0 Then Return True
    Return False
  End Function

  ''' <summary>
  ''' Simulates a click so the Clear All button's own click handler does the clearing.
  ''' </summary>
  Public Sub PerformClearAll()
    ClearAllButton.PerformClick()
  End Sub

  ''' <summary>
  ''' Intrusive flags always play sound.wav, resolved against the process's current directory, and
  ''' fly out the Alerts pane unless it is pinned. Non-intrusive flags only play sound.wav when the
  ''' pane is already visible. Otherwise they fly the pane out and play the built-in flag sound in
  ''' the background. Sound errors are swallowed so a missing or unplayable sound never stops the
  ''' alert.
  ''' </summary>
  Public Sub DisplayFlagScreen(ByVal flag As FlagRecord)
    InitFlagsControl()

    If ZenneRixData.GetClientSettings.Main.AreFlagsIntrusive Then
      Dim myWav As New SoundPlayer(IO.Path.GetFullPath("sound.wav"))
      Try
        myWav.Play()
      Catch ex As Exception

      End Try

      If flagsDockableControlPane.Pinned = False Then
        flagsDockableControlPane.Flyout()
      End If
    Else
      If flagsDockableControlPane.IsVisible Then
        Dim myWav As New SoundPlayer(IO.Path.GetFullPath("sound.wav"))
        Try
          myWav.Play()
        Catch ex As Exception

        End Try
      Else
        If Me.flagsDockableControlPane.Pinned = False Then
          ' The auto-hide delay is raised to 2000 ms only for this flyout, so the pane stays open
          ' longer, and then restored to 500 ms.
          Me.MainPanelDockManager.AutoHideDelay = 2000
          Me.flagsDockableControlPane.Flyout()
          Me.MainPanelDockManager.AutoHideDelay = 500
        End If
        Try
          Dim myAudio As New Microsoft.VisualBasic.Devices.Audio
          myAudio.Play(SharedResourceHelper.Sounds.FlagSound, AudioPlayMode.Background)
        Catch ex As Exception

        End Try
      End If
    End If

  End Sub

  ''' <summary>
  ''' Every list change refreshes the Alerts caption count. Only an added item triggers the flag
  ''' screen, using the record at e.NewIndex.
  ''' </summary>
  Private Sub AssetManifestFlags_ListChanged(ByVal sender As Object, ByVal e As ListChangedEventArgs)
    UpdateFlagsText()

    Select Case e.ListChangedType
      Case ListChangedType.ItemAdded
        Me.DisplayFlagScreen(AssetManifest.Current.Flags.Item(e.NewIndex))
    End Select
  End Sub

  ''' <summary>
  ''' The setting decides whether an asset missing from the To-Do list is accepted: e.Cancel = True
  ''' rejects it. Add accepts, Reject refuses, and QueryAdd asks the user, with Yes as the default
  ''' button. Any other setting leaves e.Cancel as it arrived.
  ''' </summary>
  Private Sub AssetManifest_AssetNotInToDoList(sender As Object, e As CancelEventArgs)
    Dim todoActionType As ToDoItemNotFoundAction = ZenneRixData.GetClientSettings.ToDo.AssetNotInToDoListAction
    Select Case todoActionType
      Case ToDoItemNotFoundAction.Add
        e.Cancel = False
      Case ToDoItemNotFoundAction.Reject
        e.Cancel = True
      Case ToDoItemNotFoundAction.QueryAdd
        If MessageBox.Show(ResourceValuesContext.Instance.GetString("msg_todo_item_not_in_list"), ResourceValuesContext.Instance.GetString("caption_todo_not_a_todo_item"), MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
          e.Cancel = False
        Else
          e.Cancel = True
        End If
    End Select

    ' The alert follows the decision. Sound beeps for every action. Popup explains only Add and
    ' Reject, because QueryAdd has already shown its own prompt.
    Select Case ZenneRixData.GetClientSettings.ToDo.AlertType
      Case AlertType.Sound
        SystemSounds.Beep.Play()
      Case AlertType.Popup
        If todoActionType = ToDoItemNotFoundAction.Add Then
          MessageBox.Show("You are adding an item that is NOT in the To-Do List.", "Adding Item", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        ElseIf todoActionType = ToDoItemNotFoundAction.Reject Then
          MessageBox.Show("You cannot add an item that is NOT in the To-Do List.", "Cannot Add Item", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Select
  End Sub

  ''' <summary>
  ''' The base caption is reloaded from resources on each call so the count suffix is never appended
  ''' twice. For example, with three flags the caption becomes the localized "alerts" plus " (3)". A
  ''' red flag icon marks a non-empty list, and themed icons return when the list is empty.
  ''' </summary>
  Private Sub UpdateFlagsText()
    Me.flagsDockableControlPane.Text = ResourceValuesContext.Instance.GetString("alerts")
    Me.flagsDockableControlPane.TextTab = ResourceValuesContext.Instance.GetString("alerts")
    If AssetManifest.Current.Flags.Count > 0 Then
      Me.flagsDockableControlPane.Text &= " (" & AssetManifest.Current.Flags.Count.ToString & ")"
      Me.flagsDockableControlPane.TextTab &= " (" & AssetManifest.Current.Flags.Count.ToString & ")"

      Me.flagsDockableControlPane.Settings.TabAppearance.Image = SharedResourceHelper.Flag_Red_HighContrast_16x16
      Me.flagsDockableControlPane.Settings.SelectedTabAppearance.Image = SharedResourceHelper.Flag_Red_HighContrast_16x16
      Me.flagsDockableControlPane.Settings.HotTrackingTabAppearance.Image = SharedResourceHelper.Flag_Red_HighContrast_16x16
      Me.flagsDockableControlPane.Settings.CaptionAppearance.Image = SharedResourceHelper.Flag_Red_HighContrast_16x16
    Else
      Me.flagsDockableControlPane.Settings.TabAppearance.Image = ThemeIconHelper.DockTab_Icon("{mar-flag}")
      Me.flagsDockableControlPane.Settings.SelectedTabAppearance.Image = ThemeIconHelper.DockTab_SelectedTab_Icon("{mar-flag}")
      Me.flagsDockableControlPane.Settings.HotTrackingTabAppearance.Image = ThemeIconHelper.DockTab_HotTrackTab_Icon("{mar-flag}")
      Me.flagsDockableControlPane.Settings.CaptionAppearance.Image = ThemeIconHelper.DockTab_PaneCaption_Icon("{mar-flag}")
    End If
  End Sub

  Private Sub MainPanelToolbarsManager_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles MainPanelToolbarsManager.ToolClick
    ' Only the generate-unique-asset-id tool is handled. Clicks on other tools are ignored here.
    If e.Tool.Key = Me.genUniqueAssetIdTool.Key Then
      AddUniqueAssetToManifest()
    End If
  End Sub


  Private Sub MainPanelToolbarsManager_BeforeToolbarListDropdown(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.BeforeToolbarListDropdownEventArgs) Handles MainPanelToolbarsManager.BeforeToolbarListDropdown
    ' Removes the customize and lock-toolbars entries from the toolbar list dropdown.
    e.ShowCustomizeMenuItem = False
    e.ShowLockToolbarsMenuItem = False
  End Sub

  Public ReadOnly Property SortEnabled() As Boolean
    Get
      Return Me.ReceiveSortControlPanel.SortActivated
    End Get
  End Property

  ''' <summary>
  ''' Returns the existing left dock area, or creates and registers one with a fixed Guid, key and
  ''' size. The area is created once and found again by GetDockArea on later calls.
  ''' </summary>
  Private ReadOnly Property DockAreaLeft() As DockAreaPane
    Get
      Dim area As DockAreaPane = GetDockArea(DockedLocation.DockedLeft)
      If area Is Nothing Then
        area = New DockAreaPane(DockedLocation.DockedLeft, New Guid("ea736c37-045d-4f30-b8fd-6a034ed65513"))
        area.DockedBefore = New Guid("9b36d8cb-7e03-49d9-9163-08614800e1ce")
        area.Key = "Left"
        area.Size = New Size(175, 485)
        Me.MainPanelDockManager.DockAreas.Add(area)
      End If
      Return area
    End Get
  End Property

  ''' <summary>
  ''' The Guid given to the right area is the same one InitSigCaptureControlDock passes when it
  ''' creates the signature pane.
  ''' </summary>
  Private ReadOnly Property DockAreaRight() As DockAreaPane
    Get
      Dim area As DockAreaPane = GetDockArea(DockedLocation.DockedRight)
      If area Is Nothing Then
        area = New DockAreaPane(DockedLocation.DockedRight, New Guid("b0e827bb-282b-4631-b54a-20ddc8084ab0"))
        area.Key = "Right"
        area.SelectedTabIndex = 1
        area.Size = New Size(266, 485)
        Me.MainPanelDockManager.DockAreas.Add(area)
      End If
      Return area
    End Get
  End Property

  ''' <summary>
  ''' Scans all dock areas and keeps the last one at the requested location. It returns Nothing when
  ''' none matches, which tells the Dock properties to create one.
  ''' </summary>
  Private Function GetDockArea(ByVal dockLocation As DockedLocation) As DockAreaPane
    Dim foundArea As DockAreaPane = Nothing
    For Each area As DockAreaPane In Me.MainPanelDockManager.DockAreas
      If area.DockedLocation = dockLocation Then
        foundArea = area
      End If
    Next
    Return foundArea
  End Function

  ''' <summary>
  ''' Unlike the left and right areas, the bottom area is created without a Guid and stacks its
  ''' child panes with a horizontal split.
  ''' </summary>
  Private ReadOnly Property DockAreaBottom() As DockAreaPane
    Get
      Dim area As DockAreaPane = GetDockArea(DockedLocation.DockedBottom)
      If area Is Nothing Then
        area = New DockAreaPane(DockedLocation.DockedBottom)
        area.ChildPaneStyle = ChildPaneStyle.HorizontalSplit
        area.Key = "Bottom"
        area.Size = New Size(770, 150)
        Me.MainPanelDockManager.DockAreas.Add(area)
      End If
      Return area
    End Get
  End Property

  ''' <summary>
  ''' Creates the signature pane once and caches it in sigCapDockableControlPane, and later calls
  ''' return the same pane. It starts closed and unpinned, with a 268-pixel flyout width. Its Tag
  ''' records the right-hand dock side and the Signature window.
  ''' </summary>
  Private Function InitSigCaptureControlDock() As DockableControlPane
    If Me.sigCapDockableControlPane IsNot Nothing Then
      Return Me.sigCapDockableControlPane
    End If

    Me.sigCapDockableControlPane = New DockableControlPane(New Guid("6c94ded4-0e8c-4325-82da-437d4dbe2b15"), New Guid("00000000-0000-0000-0000-000000000000"), -1, New Guid("b0e827bb-282b-4631-b54a-20ddc8084ab0"), -1)
    Me.sigCapDockableControlPane.Tag = New ControlPaneDockInfo(DockedLocation.DockedRight, SpeedConsoleWindows.Signature)

    Dim caption As String = ResourceValuesContext.Instance.GetString("signature")

    Me.sigCapDockableControlPane.FlyoutSize = New Size(268, -1)
    Me.sigCapDockableControlPane.Key = "Signature"
    Me.sigCapDockableControlPane.OriginalControlBounds = New Rectangle(136, 16, 240, 96)
    Me.sigCapDockableControlPane.Closed = True
    Me.sigCapDockableControlPane.Pinned = False
    Me.sigCapDockableControlPane.Size = New Size(100, 100)
    ' The pane text and tab are upper-cased, while the tooltips keep the caption's original case.
    Me.sigCapDockableControlPane.Text = caption.ToUpper()
    Me.sigCapDockableControlPane.TextTab = caption.ToUpper()
    Me.sigCapDockableControlPane.ToolTipCaption = caption
    Me.sigCapDockableControlPane.ToolTipTab = caption

    Me.sigCapDockableControlPane.Settings.TabAppearance.Image = ZenneRixUiHelper.SelectImage(SharedResourceHelper.Signature_Dark_20x20, SharedResourceHelper.Signature_Dark_20x20)
    Me.sigCapDockableControlPane.Settings.SelectedTabAppearance.Image = ZenneRixUiHelper.SelectImage(SharedResourceHelper.Signature_Dark_20x20, SharedResourceHelper.Signature_Dark_HighContrast_20x20)
    Me.sigCapDockableControlPane.Settings.HotTrackingTabAppearance.Image = ZenneRixUiHelper.SelectImage(SharedResourceHelper.Signature_Dark_20x20, SharedResourceHelper.Signature_Dark_HighContrast_20x20)
    Me.sigCapDockableControlPane.Settings.CaptionAppearance.Image = ZenneRixUiHelper.SelectImage(SharedResourceHelper.Signature_Light_20x20, SharedResourceHelper.Signature_Dark_HighContrast_20x20)

    ' Adding the pane to the dock manager and registering it in ElvetixLayoutManager.DockControls
    ' lets saved layouts refer to it by its Signature id.
    Me.MainPanelDockManager.ControlPanes.Add(Me.sigCapDockableControlPane)

    Dim dockControl As New Global.Elvetix.Core.Win.UI.ElvetixLayoutManager.ElvetixDockControl(Global.Elvetix.Core.Win.UI.ElvetixLayoutManager.ElvetixDockControlID.Signature, Me.sigCapDockableControlPane)
    dockControl.FriendlyName = ResourceValuesContext.Instance.GetString("signature")
    Global.Elvetix.Core.Win.UI.ElvetixLayoutManager.ElvetixLayoutManager.DockControls.Add(dockControl)

    Return Me.sigCapDockableControlPane
  End Function
End Class
