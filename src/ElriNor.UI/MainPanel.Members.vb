Imports Infragistics.Win.UltraWinDock
Imports Elvetix.Core.Configuration.Settings
Imports Elvetix.Core.Win.UI
Imports Elvetix.Core.AdvancedRelationships.ActionType
Imports ElriNor.Core
Imports ElriNor.DataModels
Imports ElriNor.UI.Signature

''' <summary>
''' The members of MainPanel that its other parts call: the optional panes (signature, snapshot,
''' carriers), focus, and the handlers joined in the constructor.
''' </summary>
Partial Public Class MainPanel

#Region "Focus"
    ''' <summary>
    ''' Puts the focus where the next entry starts: the destination filter when the current mode sorts
    ''' destination first and no destination is locked, else the asset box.
    ''' </summary>
    Public Sub SetInitialFocus()
        Dim mode = AssetManifest.Current.Mode
        Dim sortMode = If(mode = Elvetix.Contracts.Data.Asset.DesktopClientProcessType.Sort, ZenneRixData.GetClientSettings.ToDo.SortMode, ZenneRixData.GetClientSettings.Sort.SortMode)
        If sortMode = SortMode.DestinationFirst AndAlso Not AssetManifest.Current.IsDestinationLocked _
            AndAlso String.IsNullOrEmpty(AssetManifest.Current.DestinationId) Then
            ReceiveSortControlPanel.RecipLocSelectionControl1.SetFilterFocus()
        Else
            FocusAssetInput()
        End If
    End Sub

    Public Sub FocusAssetInput()
        AssetTextBox.Select()
        AssetTextBox.Focus()
    End Sub

    Private Sub RecipLocSelectionControl1_SelectNextControl(sender As Object, e As EventArgs)
        ' The destination is chosen: the next entry is the asset.
        FocusAssetInput()
    End Sub
#End Region

#Region "Unhandled designer events"
    Private Sub AssetTextBox_Resize(sender As Object, e As EventArgs) Handles AssetTextBox.Resize
        ' Keeps the pick panel as high as the text box and the multiples panel level with it, as the
        ' constructor does once.
        AssetPickPanel.ClientSize = New Size(AssetPickPanel.ClientSize.Width, AssetTextBox.Height)
        MultiplePanel.Top = AssetPickPanel.Top
    End Sub

    Private Sub StatusComboBox_ValueChanged(sender As Object, e As EventArgs) Handles StatusComboBox.ValueChanged
        AssetManifest.Current.Status = StatusComboBox.Text
    End Sub
#End Region

#Region "Advanced relationships"
    ''' <summary>
    ''' Gives the value list of a rule to the field it names: the status box, or an item var by its
    ''' name or its "ItemVar{id}" key.
    ''' </summary>
    Private Sub AdvRelProcess_SetValueListAction(sender As Object, e As AdvRelProcessor.SetValueListActionEventArgs)
        If e.ValueList Is Nothing OrElse String.IsNullOrEmpty(e.Field) Then Return
        If String.Equals(e.Field, "Status", StringComparison.OrdinalIgnoreCase) Then
            StatusComboBox.ValueList.ValueListItems.Clear()
            For Each row As DataRowView In e.ValueList
                StatusComboBox.ValueList.ValueListItems.Add(row(0), Convert.ToString(row(0)))
            Next
            Return
        End If
        If _hshItemVarControls Is Nothing Then Return
        For Each varControl In _hshItemVarControls.Values
            Dim var = varControl.ItemVarProperties
            If String.Equals(e.Field, var.Name, StringComparison.OrdinalIgnoreCase) OrElse String.Equals(e.Field, "ItemVar" & var.Id, StringComparison.OrdinalIgnoreCase) Then
                varControl.SetValueList(e.ValueList)
            End If
        Next
    End Sub

    Private Sub AdvRelProcess_PerformManifestAction(action As PerformManifestAction)
        ' AdvRelProcessor raises this only for the manifest view: bring the manifest grid forward.
        ReceiveSortControlPanel.Show()
        ReceiveSortControlPanel.CurrentAssetGrid.Focus()
    End Sub
#End Region

#Region "Signature"
    ''' <summary>
    ''' Builds the signature control once, of the kind the SignatureType setting names (topaz, epad,
    ''' anything else the touch signature), and enables its pad.
    ''' </summary>
    Private Sub InitSigCaptureControl()
        If ctlSigCapture Is Nothing Then
            Select Case Convert.ToString(ZenneRixData.GetClientSettings.Misc.SignatureType).ToLowerInvariant()
                Case "topaz"
                    ctlSigCapture = New TopazSignatureCapPadControl()
                Case "epad"
                    ctlSigCapture = New EPadInkSigCapControl()
                Case Else
                    ctlSigCapture = New SignatureTouchViewControl()
            End Select
            sigCapControl = DirectCast(ctlSigCapture, ISigCapControl)
            ZenneRixUiHelper.ApplyControlTheme(ctlSigCapture)
            ctlSigCapture.Name = "SignatureCapture"
            ctlSigCapture.Dock = DockStyle.Fill

            InitSigCaptureControlDock()
            sigCapDockableControlPane.Control = ctlSigCapture
            If TypeOf ctlSigCapture Is EPadInkSigCapControl Then DirectCast(ctlSigCapture, EPadInkSigCapControl).ResizeMyself()
        End If
        sigCapControl.SigCapPadEnabled = True
    End Sub

    Private Sub DisableSigCaptureControl()
        If sigCapControl IsNot Nothing Then sigCapControl.SigCapPadEnabled = False
        If sigCapDockableControlPane IsNot Nothing Then sigCapDockableControlPane.Closed = True
    End Sub
#End Region

#Region "Snapshot"
    Private Function InitSnapshotControlDock() As DockableControlPane
        If snapshotDockableControlPane IsNot Nothing Then
            Return snapshotDockableControlPane
        End If

        snapshotDockableControlPane = New DockableControlPane(New Guid("5f0c1a36-8d0e-4b8e-9a55-2f61b1c0d7a4"), New Guid("00000000-0000-0000-0000-000000000000"), -1, New Guid("b0e827bb-282b-4631-b54a-20ddc8084ab0"), -1)
        snapshotDockableControlPane.Tag = New ControlPaneDockInfo(DockedLocation.DockedRight, SpeedConsoleWindows.Snapshot)
        snapshotDockableControlPane.FlyoutSize = New Size(266, -1)
        ' MainPanelDockManager_PaneDisplayed/PaneHidden find this pane by its key.
        snapshotDockableControlPane.Key = "Snapshot"
        snapshotDockableControlPane.Closed = True
        snapshotDockableControlPane.Pinned = False
        snapshotDockableControlPane.Size = New Size(100, 100)
        Dim caption As String = ResourceValuesContext.Instance.GetString("photo")
        snapshotDockableControlPane.Text = caption.ToUpper()
        snapshotDockableControlPane.TextTab = caption.ToUpper()
        snapshotDockableControlPane.Settings.TabAppearance.Image = ThemeIconHelper.DockTab_Icon("{fas-camera}")
        snapshotDockableControlPane.Settings.SelectedTabAppearance.Image = ThemeIconHelper.DockTab_SelectedTab_Icon("{fas-camera}")
        snapshotDockableControlPane.Settings.HotTrackingTabAppearance.Image = ThemeIconHelper.DockTab_HotTrackTab_Icon("{fas-camera}")
        snapshotDockableControlPane.Settings.CaptionAppearance.Image = ThemeIconHelper.DockTab_PaneCaption_Icon("{fas-camera}")
        MainPanelDockManager.ControlPanes.Add(snapshotDockableControlPane)

        Dim dockCtrl As New IntraDockControl(IntraDockControlID.Snapshot, snapshotDockableControlPane)
        dockCtrl.FriendlyName = caption
        IntraLayoutManager.DockControls.Add(dockCtrl)
        Return snapshotDockableControlPane
    End Function

    ''' <summary>
    ''' Builds the photo control once, over AviCap or the web camera library as the WebCameraType
    ''' setting says. False when the control cannot be built (no camera support).
    ''' </summary>
    Private Function InitSnapshotControl() As Boolean
        If _snapshotControl Is Nothing Then
            Try
                If ZenneRixData.GetClientSettings.Misc.WebCameraType = WebCameraType.AviCap Then
                    _snapshotControl = New SnapshotControlAviCap()
                Else
                    _snapshotControl = New SnapshotControl2()
                End If
            Catch ex As Exception
                LoggingHandler.HandleError(ex)
                Return False
            End Try
            ZenneRixUiHelper.ApplyControlTheme(_snapshotControl)
            _snapshotControl.Name = "Snapshot"
            _snapshotControl.Dock = DockStyle.Fill

            InitSnapshotControlDock()
            snapshotDockableControlPane.Control = _snapshotControl
        End If
        Return True
    End Function

    Private Sub DisableSnapshotControl()
        If _snapshotControl IsNot Nothing Then _snapshotControl.IsControlVisible = False
        If snapshotDockableControlPane IsNot Nothing Then snapshotDockableControlPane.Closed = True
    End Sub
#End Region

#Region "Carriers"
    Private Sub InitCarrierControl()
        If carrierBarChartControl IsNot Nothing Then Return

        carrierBarChartControl = New CarrierBarChartControl()
        carrierBarChartControl.Name = "Carriers"
        carrierBarChartControl.Dock = DockStyle.Fill

        carrierDockableControlPane = New DockableControlPane(New Guid("0d7c2b9e-41f3-4c55-a0e6-6b8f5a3e2c11"), New Guid("00000000-0000-0000-0000-000000000000"), -1, New Guid("00000000-0000-0000-0000-000000000000"), -1)
        carrierDockableControlPane.Tag = New ControlPaneDockInfo(DockedLocation.DockedBottom, SpeedConsoleWindows.Carrier)
        carrierDockableControlPane.FlyoutSize = New Size(-1, 150)
        carrierDockableControlPane.Key = "Carriers"
        carrierDockableControlPane.Closed = True
        carrierDockableControlPane.Pinned = False
        carrierDockableControlPane.Text = ResourceValuesContext.Instance.GetString("carriers")
        carrierDockableControlPane.TextTab = carrierDockableControlPane.Text
        MainPanelDockManager.ControlPanes.Add(carrierDockableControlPane)
        carrierDockableControlPane.Control = carrierBarChartControl

        Dim dockCtrl As New IntraDockControl(IntraDockControlID.Carriers, carrierDockableControlPane)
        dockCtrl.FriendlyName = carrierDockableControlPane.Text
        IntraLayoutManager.DockControls.Add(dockCtrl)
    End Sub
#End Region

End Class
