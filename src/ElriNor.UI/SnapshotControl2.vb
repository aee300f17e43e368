' Hosts a webcam preview that lets the user capture or load a photo, then apply it to assets or
' attach it to them as a file. The shared AssetManifest.Current.CurrentPhoto holds the working
' photo: capture, file open, drag-drop and Clear all write to it, and the PropertyChanged handler
' responds by switching the preview between the live camera feed and a static image. InitMenus
' builds every toolbar tool and must run before SetupPreviewWindow, which uses the menus it
' creates. Menu clicks come back through ToolClick, which dispatches on the tool key. A coloured
' status panel shows the state: yellow for no image, lime for live and red for a static image.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars
Imports Elvetix.Core.Win.UI
Imports Elvetix.Core.Win.UI.FontIcons
Imports ElriNor.Core
Imports ElriNor.DataModels
Imports Intra.Resources.Core
Imports TalriTia.Camera.Win
Imports TalriTia.Camera.Win.Controls

''' <summary>
''' The live preview starts only when IsControlVisible is True and no static image is shown;
''' StartPreview checks both conditions on every call.
''' </summary>
Public Class SnapshotControl2
    Inherits SnapshotControlBase

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Order matters here: InitMenus must run before SetupPreviewWindow, which toggles the Take
    ''' Photo and Get Photo menus and checks a Dev.* tool. The toolbar manager is locked so users
    ''' cannot customise or move the tools built later.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        InitializeComponent()

        UltraToolbarsManager1.ToolbarSettings.AllowCustomize = DefaultableBoolean.False
        UltraToolbarsManager1.ToolbarSettings.BorderStyleDocked = UIElementBorderStyle.None
        UltraToolbarsManager1.ToolbarSettings.FillEntireRow = DefaultableBoolean.True
        UltraToolbarsManager1.ToolbarSettings.ToolDisplayStyle = ToolDisplayStyle.DefaultForToolType
        UltraToolbarsManager1.RuntimeCustomizationOptions = RuntimeCustomizationOptions.None
        UltraToolbarsManager1.LockToolbars = True

        pnlStatus.BackColor = STATUS_NOIMAGE
        btnApplyTo.Enabled = False
        ' Subscribes to a shared manifest object. CleanupResources removes this handler, so the
        ' two must stay paired or the manifest keeps a reference to this control.
        AddHandler AssetManifest.Current.PropertyChanged, AddressOf AssetManifest_PropertyChanged
        InitMenus()
        SetupPreviewWindow()
        AddHandler pbPreview.PhotoCaptured, AddressOf pbPreview_PhotoCaptured

        btnApplyTo.Text = ResourceValuesContext.Instance.GetString("apply_to")

        ' Created last. StartPreview and StopPreview dereference it, so nothing earlier in the
        ' constructor may start or stop the preview.
        _previewManager = New WebCamPreviewManager(pbPreview)
    End Sub

    ''' <summary>
    ''' Undoes the constructor's manifest subscription and releases the displayed photo from the
    ''' preview box.
    ''' </summary>
    Private Sub CleanupResources()
        RemoveHandler AssetManifest.Current.PropertyChanged, AddressOf AssetManifest_PropertyChanged
        pbPreview.AcquiredPhoto = Nothing
    End Sub

    ''' <summary>
    ''' Only a CurrentPhoto change is handled; every other property change is ignored.
    ''' </summary>
    Protected Sub AssetManifest_PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        Select Case e.PropertyName
            Case "CurrentPhoto"
                OnPhotoChanged()
        End Select
    End Sub

    ''' <summary>
    ''' Brings the UI in line with CurrentPhoto. With no photo, it clears the preview box and
    ''' restarts the camera; StartPreview gets past its HasImage check because AcquiredPhoto was
    ''' just cleared, but it still does nothing while the control is not visible. With a photo, it
    ''' shows the static image and enables Apply To and Clear.
    ''' </summary>
    Protected Sub OnPhotoChanged()
        Dim photo As AssetPhoto = AssetManifest.Current.CurrentPhoto

        UltraToolbarsManager1.Tools.Item("ClearImage").SharedProps.Enabled = photo IsNot Nothing

        If photo Is Nothing Then
            pnlStatus.BackColor = STATUS_NOIMAGE
            btnApplyTo.Enabled = False
            pbPreview.AcquiredPhoto = Nothing
            StopPreview()
            StartPreview()
        Else
            pbPreview.AcquiredPhoto = photo.Image
            btnApplyTo.Enabled = True
            pnlStatus.BackColor = STATUS_STATIC
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Status panel colours: yellow means no image, lime a running camera preview, and red a static
    ''' photo.
    ''' </summary>
    Private Shared ReadOnly STATUS_NOIMAGE As Color = Color.Yellow
    Private Shared ReadOnly STATUS_LIVE As Color = Color.Lime
    Private Shared ReadOnly STATUS_STATIC As Color = Color.Red
    ''' <summary>
    ''' Decides whether Add As Attachment is enabled each time the static-image context menu opens.
    ''' </summary>
    Private _bImageAlreadyAttached As Boolean = False
    ''' <summary>
    ''' Backing field for IsControlVisible. It starts False, so no preview runs until a parented
    ''' control is made visible.
    ''' </summary>
    Private _bIsControlVisible As Boolean = False
    Private _takePhotoPopupMenu As PopupMenuTool
    Private _getPhotoPopupMenu As PopupMenuTool
    Private _liveCameraContextMenu As PopupMenuTool
    Private _noCameraContextMenu As PopupMenuTool
    Private _staticImageContextMenu As PopupMenuTool
    Private _previewManager As WebCamPreviewManager

    ''' <summary>
    ''' Only a real change on a control that already sits on a form is recorded; while ParentForm is
    ''' Nothing, the setter is ignored and the old value stays. The field is written before
    ''' StartPreview because StartPreview returns early while IsControlVisible is False.
    ''' </summary>
    Public Overrides Property IsControlVisible() As Boolean
        Get
            Return _bIsControlVisible
        End Get
        Set(ByVal value As Boolean)
            If value <> IsControlVisible AndAlso Me.ParentForm IsNot Nothing Then
                _bIsControlVisible = value
                If value Then
                    StartPreview()
                Else
                    StopPreview()
                End If
            End If
        End Set
    End Property


    ''' <summary>
    ''' Selects the camera stored in client settings, or index 0 when none is stored. It then shows
    ''' Take Photo when a camera was found and Get Photo otherwise, never both, and hides the status
    ''' panel when there is no camera. ToolClick calls it again after each device choice.
    ''' </summary>
    Private Sub SetupPreviewWindow()
        ' connect to the configured camera, or the first one
        Dim cameraId As Integer? = ZenneRixData.GetClientSettings.Misc.WebCameraId
        If Not cameraId.HasValue Then
            pbPreview.SetCameraByIndex(0)
        Else
            pbPreview.SetCameraByIndex(cameraId.Value)
        End If


        If pbPreview.HasCamera Then
            pnlStatus.Visible = True
            _takePhotoPopupMenu.SharedProps.Visible = True
            _getPhotoPopupMenu.SharedProps.Visible = False
        Else
            pnlStatus.Visible = False
            _takePhotoPopupMenu.SharedProps.Visible = False
            _getPhotoPopupMenu.SharedProps.Visible = True
        End If

        UpdateSelectedCameraDeviceOnMenu()
    End Sub

    ''' <summary>
    ''' Checks the Dev.&lt;index&gt; tool that matches the active camera; because all device tools
    ''' share one option set, checking one unchecks the others. If there is no camera, or no tool
    ''' exists for its index, Dev.None is checked instead.
    ''' </summary>
    Private Sub UpdateSelectedCameraDeviceOnMenu()
        If pbPreview.HasCamera Then
            Dim toolkey As String = "Dev." & Me.pbPreview.Camera.Index.ToString()
            If UltraToolbarsManager1.Tools.Exists(toolkey) Then
                CType(UltraToolbarsManager1.Tools(toolkey), StateButtonTool).Checked = True
                Return
            End If
        End If

        ' set "<none>" as selected device
        CType(UltraToolbarsManager1.Tools("Dev.None"), StateButtonTool).Checked = True
    End Sub

    ''' <summary>
    ''' Builds each tool once: a tool is first added to the manager's Tools collection and then
    ''' placed into menus or the toolbar by key. One tool, such as ClearImage, can therefore appear
    ''' in several places while sharing its SharedProps (caption, image, Enabled). ToolClick and
    ''' OnPhotoChanged look tools up by these keys, so renaming a key means changing both sides.
    ''' </summary>
    Private Sub InitMenus()
        '<<menu: "Take Photo" button>>
        _takePhotoPopupMenu = New PopupMenuTool("TakePhoto")
        _takePhotoPopupMenu.SharedProps.Caption = ResourceValuesContext.Instance.GetString("take_photo")
        _takePhotoPopupMenu.SharedProps.AppearancesSmall.Appearance.Image = ZenneRixUiHelper.SelectImage(SharedResourceHelper.CameraShutter_Light_Small, SharedResourceHelper.CameraShutter_Dark_HighContrast_Small)
        _takePhotoPopupMenu.SharedProps.AppearancesSmall.HotTrackAppearanceOnToolbar.Image = ZenneRixUiHelper.SelectImage(SharedResourceHelper.CameraShutter_Dark_Small, SharedResourceHelper.CameraShutter_Dark_HighContrast_Small)
        _takePhotoPopupMenu.CustomizedDisplayStyle = ToolDisplayStyle.ImageAndText
        _takePhotoPopupMenu.DropDownArrowStyle = DropDownArrowStyle.Segmented
        UltraToolbarsManager1.Tools.Add(_takePhotoPopupMenu)

        '<<menu: "Get Photo" button>>
        _getPhotoPopupMenu = New PopupMenuTool("GetPhoto")
        _getPhotoPopupMenu.SharedProps.Caption = ResourceValuesContext.Instance.GetString("get_photo")
        _getPhotoPopupMenu.SharedProps.AppearancesSmall.Appearance.Image = SharedResourceHelper.FolderOpen_Dark_16x16
        _getPhotoPopupMenu.SharedProps.AppearancesSmall.HotTrackAppearanceOnToolbar.Image = SharedResourceHelper.FolderOpen_Dark_16x16
        _getPhotoPopupMenu.CustomizedDisplayStyle = ToolDisplayStyle.ImageAndText
        _getPhotoPopupMenu.DropDownArrowStyle = DropDownArrowStyle.Segmented
        UltraToolbarsManager1.Tools.Add(_getPhotoPopupMenu)


        '<<menu items: "camera devices" submenu>>
        Dim deviceSelectionOptionSet As OptionSet = UltraToolbarsManager1.OptionSets(UltraToolbarsManager1.OptionSets.Add(False, "DeviceSelectionOptionSet"))

        Dim devicePopupMenu As New PopupMenuTool("CaptureDevicesPopupMenu")
        devicePopupMenu.SharedProps.Caption = ResourceValuesContext.Instance.GetString("imaging_devices")
        devicePopupMenu.SharedProps.AppearancesSmall.Appearance.Image = ZenneRixUiHelper.SelectImage(SharedResourceHelper.Photo_Dark_Small, SharedResourceHelper.Photo_Dark_HighContrast_Small)
        UltraToolbarsManager1.Tools.Add(devicePopupMenu)

        ' The device submenu is placed in both top-level menus, so it can be reached with or
        ' without a working camera.
        _takePhotoPopupMenu.Tools.AddTool(devicePopupMenu.Key)
        _getPhotoPopupMenu.Tools.AddTool(devicePopupMenu.Key)

        Dim deviceButtonTool As New StateButtonTool("Dev.None")
        deviceButtonTool.OptionSet = deviceSelectionOptionSet
        deviceButtonTool.SharedProps.Caption = "<" & ResourceValuesContext.Instance.GetString("none") & ">"
        deviceButtonTool.Checked = True
        UltraToolbarsManager1.Tools.Add(deviceButtonTool)
        devicePopupMenu.Tools.AddTool(deviceButtonTool.Key)

        ' Adds one state button per enumerated camera, keyed Dev.<Index>; ToolClick parses the
        ' index back out of the key. For example, Index 2 gives key Dev.2, and Substring(4) yields
        ' 2. The CType assumes every listed webcam is a WebcamDirectShow and throws otherwise.
        For Each item As Webcam In Me.pbPreview.AvailableCams
            Dim itemDirectShow As WebcamDirectShow = CType(item, WebcamDirectShow)
            deviceButtonTool = New StateButtonTool("Dev." & itemDirectShow.Index.ToString)
            deviceButtonTool.SharedProps.Tag = itemDirectShow
            deviceButtonTool.SharedProps.Caption = itemDirectShow.Name
            deviceButtonTool.OptionSet = deviceSelectionOptionSet
            UltraToolbarsManager1.Tools.Add(deviceButtonTool)
            devicePopupMenu.Tools.AddTool(deviceButtonTool.Key)
        Next


        Dim menuitemSelectExistingImage As New ButtonTool("SelectExistingImage")
        menuitemSelectExistingImage.SharedProps.Caption = ResourceValuesContext.Instance.GetString("select_existing_image")
        menuitemSelectExistingImage.SharedProps.AppearancesSmall.Appearance.Image = SharedResourceHelper.FolderOpen_Dark_16x16
        menuitemSelectExistingImage.SharedProps.AppearancesSmall.HotTrackAppearanceOnToolbar.Image = SharedResourceHelper.FolderOpen_Dark_16x16
        UltraToolbarsManager1.Tools.Add(menuitemSelectExistingImage)
        _takePhotoPopupMenu.Tools.AddTool(menuitemSelectExistingImage.Key)


        Dim menuitemShowSnapshotDialog As New ButtonTool("ShowSnapshotDialog")
        menuitemShowSnapshotDialog.SharedProps.Caption = ResourceValuesContext.Instance.GetString("show_snapshot_dialog")
        UltraToolbarsManager1.Tools.Add(menuitemShowSnapshotDialog)
        ' IsFirstInGroup belongs to this menu instance only and draws a separator above the item.
        _takePhotoPopupMenu.Tools.AddTool(menuitemShowSnapshotDialog.Key).InstanceProps.IsFirstInGroup = True

        '<<Menu item "Clear Image" >>
        Dim menuitemClearImage As New ButtonTool("ClearImage")
        menuitemClearImage.SharedProps.Caption = ResourceValuesContext.Instance.GetString("clear")
        menuitemClearImage.SharedProps.AppearancesSmall.Appearance.Image = IconFontHelper.CreateImage2("{fal-times}", 16, 16, ThemeIcons.DeleteItemColor, Color.Transparent)
        ' Stays disabled until OnPhotoChanged sees a photo. Enabled lives in SharedProps, so every
        ' placement of ClearImage follows it.
        menuitemClearImage.SharedProps.Enabled = False
        UltraToolbarsManager1.Tools.Add(menuitemClearImage)
        _takePhotoPopupMenu.Tools.AddTool(menuitemClearImage.Key).InstanceProps.IsFirstInGroup = True
        _getPhotoPopupMenu.Tools.AddTool(menuitemClearImage.Key).InstanceProps.IsFirstInGroup = True


        '<<Sub-Menu items for "Apply To" button menu>>
        Dim applyToMenu As New PopupMenuTool("ApplyToPopupMenu")
        applyToMenu.SharedProps.Caption = ResourceValuesContext.Instance.GetString("apply_to")
        UltraToolbarsManager1.Tools.Add(applyToMenu)

        Dim menuitemApplyToSelectedAssets As New ButtonTool("ApplyToSelected")
        menuitemApplyToSelectedAssets.SharedProps.Caption = ResourceValuesContext.Instance.GetString("selected")
        menuitemApplyToSelectedAssets.SharedProps.AppearancesSmall.Appearance.Image = ZenneRixUiHelper.SelectImage(SharedResourceHelper.ApplyToSelectedAssets_Dark_Small, SharedResourceHelper.ApplyToSelectedAssets_Dark_HighContrast_Small)
        UltraToolbarsManager1.Tools.Add(menuitemApplyToSelectedAssets)
        applyToMenu.Tools.AddTool(menuitemApplyToSelectedAssets.Key)

        Dim menuitemApplyToAllAssets As New ButtonTool("ApplyToAll")
        menuitemApplyToAllAssets.SharedProps.Caption = ResourceValuesContext.Instance.GetString("all")
        menuitemApplyToAllAssets.SharedProps.AppearancesSmall.Appearance.Image = ZenneRixUiHelper.SelectImage(SharedResourceHelper.ApplyToAllAssets_Dark_Small, SharedResourceHelper.ApplyToAllAssets_Dark_HighContrast_16x16)
        UltraToolbarsManager1.Tools.Add(menuitemApplyToAllAssets)
        applyToMenu.Tools.AddTool(menuitemApplyToAllAssets.Key)

        '<<Sub-Menu items for "ADD AS ATTACHMENT" button menu>>
        'assign "apply to" tool popup-menu to "apply to" button
        btnApplyTo.PopupItem = applyToMenu
        ' Clicking this tool reaches ToolClick under key AddAsAttachment, which asks the user for
        ' the target. Its two child items attach straight to the selected or all assets.
        Dim addAsAttachmentButton As New PopupMenuTool("AddAsAttachment")
        addAsAttachmentButton.SharedProps.Caption = ResourceValuesContext.Instance.GetString("add_as_attachment")
        addAsAttachmentButton.SharedProps.AppearancesSmall.Appearance.Image = ZenneRixUiHelper.SelectImage(SharedResourceHelper.AttachFile_Dark_Small, SharedResourceHelper.AttachFile_Dark_HighContrast_16x16)
        addAsAttachmentButton.DropDownArrowStyle = DropDownArrowStyle.Segmented
        UltraToolbarsManager1.Tools.Add(addAsAttachmentButton)

        Dim menuitemAttachToSelectedAssets As New ButtonTool("AttachToSelectedAssets")
        menuitemAttachToSelectedAssets.SharedProps.Caption = ResourceValuesContext.Instance.GetString("attach_to_selected_assets")
        menuitemAttachToSelectedAssets.SharedProps.AppearancesSmall.Appearance.Image = ZenneRixUiHelper.SelectImage(SharedResourceHelper.ApplyToSelectedAssets_Dark_Small, SharedResourceHelper.ApplyToSelectedAssets_Dark_HighContrast_Small)
        UltraToolbarsManager1.Tools.Add(menuitemAttachToSelectedAssets)
        addAsAttachmentButton.Tools.AddTool(menuitemAttachToSelectedAssets.Key)

        Dim menuitemAttachToAllAssets As New ButtonTool("AttachToAllAssets")
        menuitemAttachToAllAssets.SharedProps.Caption = ResourceValuesContext.Instance.GetString("attach_to_all_assets")
        menuitemAttachToAllAssets.SharedProps.AppearancesSmall.Appearance.Image = ZenneRixUiHelper.SelectImage(SharedResourceHelper.ApplyToAllAssets_Dark_Small, SharedResourceHelper.ApplyToAllAssets_Dark_HighContrast_16x16)
        UltraToolbarsManager1.Tools.Add(menuitemAttachToAllAssets)
        addAsAttachmentButton.Tools.AddTool(menuitemAttachToAllAssets.Key)


        ' Only Take Photo, Get Photo and Clear sit on the visible toolbar, and SetupPreviewWindow
        ' hides one of the first two.
        Dim _toolbar As New UltraToolbar("toolbar")
        UltraToolbarsManager1.Toolbars.AddRange(New UltraToolbar() {_toolbar})
        _toolbar.Tools.AddTool(_takePhotoPopupMenu.Key)
        _toolbar.Tools.AddTool(_getPhotoPopupMenu.Key)
        _toolbar.Tools.AddTool(menuitemClearImage.Key).InstanceProps.IsFirstInGroup = True


        '<<Context menus for camera operations>>
        _liveCameraContextMenu = New PopupMenuTool("LiveCameraContextMenu")
        _staticImageContextMenu = New PopupMenuTool("StaticImageContextMenu")
        _noCameraContextMenu = New PopupMenuTool("NoCameraContextMenu")
        UltraToolbarsManager1.Tools.Add(_liveCameraContextMenu)
        UltraToolbarsManager1.Tools.Add(_staticImageContextMenu)
        UltraToolbarsManager1.Tools.Add(_noCameraContextMenu)

        ' Copies the Take Photo menu's tools by key as they stand at this point, so items added to
        ' that menu later do not appear here. Separators set per instance above are not copied
        ' either.
        For Each _toolbase As ToolBase In _takePhotoPopupMenu.Tools
            _liveCameraContextMenu.Tools.AddTool(_toolbase.Key)
        Next

        ' The static-image menu offers attaching, loading another file and clearing, but no camera
        ' items.
        _staticImageContextMenu.Tools.AddTool(addAsAttachmentButton.Key)
        _staticImageContextMenu.Tools.AddTool(menuitemSelectExistingImage.Key).InstanceProps.IsFirstInGroup = True
        _staticImageContextMenu.Tools.AddTool(menuitemClearImage.Key).InstanceProps.IsFirstInGroup = True
    End Sub


    ''' <summary>
    ''' True only for a static photo: while the camera preview runs, this returns False even if
    ''' AcquiredPhoto is set.
    ''' </summary>
    Public ReadOnly Property HasImage() As Boolean
        Get
            If pbPreview.IsPreviewRunning Then
                Return False
            Else
                Return pbPreview.AcquiredPhoto IsNot Nothing
            End If
        End Get
    End Property


    ''' <summary>
    ''' Ignored unless the live preview is running. After the capture, the Apply To menu drops down
    ''' so the user can assign the new photo at once; the photo itself reaches the manifest through
    ''' pbPreview_PhotoCaptured.
    ''' </summary>
    Public Sub TakePhoto()
        If pbPreview.IsPreviewRunning Then
            pbPreview.TakePhoto()
            btnApplyTo.DropDown()
        End If
    End Sub

    ''' <summary>
    ''' Wraps the captured image in a new AssetPhoto and stores it as CurrentPhoto, the property
    ''' that AssetManifest_PropertyChanged listens for.
    ''' </summary>
    Private Sub pbPreview_PhotoCaptured(ByVal sender As Object, ByVal e As EventArgs)
        AssetManifest.Current.CurrentPhoto = New AssetPhoto(pbPreview.AcquiredPhoto)
    End Sub

    Private Sub UpdateStatus()
    End Sub

    ''' <summary>
    ''' Does nothing while a static image is shown or the control is not visible; otherwise it
    ''' starts the camera and turns the panel lime.
    ''' </summary>
    Public Sub StartPreview()
        If Me.HasImage Then Return
        If Not IsControlVisible Then Return
        _previewManager.Start()
        pnlStatus.BackColor = STATUS_LIVE
    End Sub

    ''' <summary>
    ''' Always asks the manager to stop, then picks the colour from what the preview box reports
    ''' afterwards: yellow if it is still running, red if it has stopped.
    ''' </summary>
    Public Sub StopPreview()
        _previewManager.Stop()
        If pbPreview.IsPreviewRunning Then
            pnlStatus.BackColor = STATUS_NOIMAGE
        Else
            pnlStatus.BackColor = STATUS_STATIC
        End If
    End Sub

    ''' <summary>
    ''' A right-click shows the live-camera menu at the click point, converted to screen
    ''' coordinates, and only while the preview runs; other buttons do nothing.
    ''' </summary>
    Private Sub PreviewWindow_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Select Case e.Button
            Case MouseButtons.Right
                If pbPreview.IsPreviewRunning Then
                    _liveCameraContextMenu.ShowPopup(pbPreview.PointToScreen(e.Location), pbPreview)
                End If
            Case Else

        End Select
    End Sub

    ''' <summary>
    ''' Wired to pbPreview.MouseClick: any right-click shows the static-image menu, whether or not
    ''' the camera preview is running.
    ''' </summary>
    Private Sub pbPreview_Click(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbPreview.MouseClick
        Select Case e.Button
            Case MouseButtons.Right
                _staticImageContextMenu.ShowPopup(pbPreview.PointToScreen(e.Location), pbPreview)
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Single-file picker limited to the same extensions that IsImageFile accepts. The dialog is
    ''' disposed in Finally even if loading throws.
    ''' </summary>
    Private Sub ShowOpenImageFileDialog()
        Dim dlg As New OpenFileDialog
        dlg.CheckFileExists = True
        dlg.Filter = "All Image Files (JPEG,GIF,PNG,BMP)|*.jpg;*.jpeg;*.gif;*.png;*.bmp"
        dlg.Multiselect = False
        Try
            If dlg.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                Me.SelectExistingImageFile(dlg.FileName)
            End If
        Finally
            dlg.Dispose()
            dlg = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' A path that does not exist is ignored without a message, and so is the Nothing passed by a
    ''' drop that holds no image file.
    ''' </summary>
    Private Sub SelectExistingImageFile(ByVal filepath As String)
        If System.IO.File.Exists(filepath) Then
            Try
                ' The preview is stopped before loading; a file that cannot be read restarts it
                ' and is reported. A failed load leaves CurrentPhoto unchanged.
                Me.StopPreview()

                ' Image.FromFile keeps the source file open until the Image is disposed, so the
                ' file stays locked while this image is in use.
                Dim img As Image = Image.FromFile(filepath)

                AssetManifest.Current.CurrentPhoto = New AssetPhoto(img)
            Catch ex As Exception
                Me.StartPreview()
                MessageBoxHelper.ShowErrorMessage(Me, "An error occurred opening the file: '" & filepath & "'", ex)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Runs each time a tool drops down, but only the static-image menu is affected, so Add As
    ''' Attachment always reflects the flag at the moment the menu opens.
    ''' </summary>
    Private Sub UltraToolbarsManager1_BeforeToolDropdown(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.BeforeToolDropdownEventArgs) Handles UltraToolbarsManager1.BeforeToolDropdown
        If e.Tool Is _staticImageContextMenu Then
            UltraToolbarsManager1.Tools.Item("AddAsAttachment").SharedProps.Enabled = Not _bImageAlreadyAttached
        End If
    End Sub

    ''' <summary>
    ''' Dispatches on the tool keys set in InitMenus.
    ''' </summary>
    Private Sub UltraToolbarsManager1_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles UltraToolbarsManager1.ToolClick

        Select Case e.Tool.Key
            Case "TakePhoto"
                TakePhoto()
            Case "SelectExistingImage", "GetPhoto"
                ShowOpenImageFileDialog()
            Case "ShowSnapshotDialog"

            ' Clearing the current photo makes OnPhotoChanged restart the live preview.
            Case "ClearImage"
                AssetManifest.Current.CurrentPhoto = Nothing

            ' Both apply actions do nothing when there is no current photo.
            Case "ApplyToSelected"
                Dim photo As AssetPhoto = AssetManifest.Current.CurrentPhoto
                If photo Is Nothing Then Exit Select
                AssetManifest.Current.AddPhoto(photo, ValueAssignmentOptions.Selected)
            Case "ApplyToAll"
                Dim photo As AssetPhoto = AssetManifest.Current.CurrentPhoto
                If photo Is Nothing Then Exit Select
                AssetManifest.Current.AddPhoto(photo, ValueAssignmentOptions.All)
            Case "AddAsAttachment"
                ShowAddAsAttachmentDialog()
            Case "AttachToSelectedAssets"
                AddFile(ValueAssignmentOptions.Selected)
            Case "AttachToAllAssets"
                AddFile(ValueAssignmentOptions.All)
            Case Else
                ' Dev.None must be tested before the Dev. prefix, because it also starts with Dev.
                ' and Convert.ToInt32 would throw on "None". Choosing none stores -1 and reruns
                ' the setup without starting a preview.
                If e.Tool.Key.Equals("Dev.None") Then
                    ZenneRixData.GetClientSettings.Misc.WebCameraId = -1
                    SetupPreviewWindow()
                ElseIf e.Tool.Key.StartsWith("Dev.") Then
                    ' Key Dev.3 gives 3. The index is saved to client settings so
                    ' SetupPreviewWindow picks it up, and then the preview is started.
                    Dim devIndex As Integer = Convert.ToInt32(e.Tool.Key.Substring(4))
                    ZenneRixData.GetClientSettings.Misc.WebCameraId = devIndex
                    SetupPreviewWindow()
                    StartPreview()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Attaches the current photo's image as a file to the selected assets or to all of them.
    ''' Nothing happens without a photo, and a failure is shown to the user instead of being
    ''' propagated.
    ''' </summary>
    Private Sub AddFile(ByVal attachOption As ValueAssignmentOptions)
        If AssetManifest.Current.CurrentPhoto IsNot Nothing Then
            Try
                AssetManifest.Current.AddFile(AssetManifest.Current.CurrentPhoto.Image, attachOption)
            Catch ex As Exception
                MessageBoxHelper.ShowAddFileErrorMessage(ex, String.Empty)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Passes whatever choice ApplyToAssetsDialog.PromptUser returns straight to AddFile.
    ''' </summary>
    Public Sub ShowAddAsAttachmentDialog()
        AddFile(ApplyToAssetsDialog.PromptUser())
    End Sub


    ''' <summary>
    ''' Case-insensitive extension check: for example, photo.JpG gives .JpG, which matches .JPG. A
    ''' name with no extension gives an empty string and returns False.
    ''' </summary>
    Private Function IsImageFile(ByVal filename As String) As Boolean
        If String.IsNullOrEmpty(filename) Then Return False
        Dim ext As String = System.IO.Path.GetExtension(filename)

        Dim imgexts As String() = {".PNG", ".BMP", ".JPG", ".JPEG", ".GIF"}
        For Each imgext As String In imgexts
            If String.Equals(imgext, ext, StringComparison.OrdinalIgnoreCase) Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Returns the first image file in array order, or Nothing for a null array or one that holds
    ''' no image files.
    ''' </summary>
    Private Function GetFirstImageFile(ByVal files As String()) As String
        If files Is Nothing Then Return Nothing
        For Each file In files
            If IsImageFile(file) Then Return file
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Handled on the fill panel, so drops anywhere over the control's main area are checked.
    ''' </summary>
    Private Sub Image_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles SnapshotControl2_Fill_Panel.DragEnter
        ' Determine whether an image file exists in the drop data. If not, then 
        ' the drop effect reflects that the drop cannot occur.
        If (e.Data.GetDataPresent(DataFormats.FileDrop)) Then
            Dim files() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())

            If Not String.IsNullOrEmpty(GetFirstImageFile(files)) Then
                e.Effect = DragDropEffects.Copy
                Return
            End If
        End If

        e.Effect = DragDropEffects.None
    End Sub

    ''' <summary>
    ''' Only the first image file is loaded and the others in the drop are ignored. A drop with no
    ''' image file passes Nothing, which SelectExistingImageFile skips.
    ''' </summary>
    Private Sub Image_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles SnapshotControl2_Fill_Panel.DragDrop
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            Dim files() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())

            SelectExistingImageFile(GetFirstImageFile(files))
        End If
    End Sub

End Class
