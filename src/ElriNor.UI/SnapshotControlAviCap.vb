' Shows either a live webcam preview or a static photo for the current asset manifest, and lets
' the user capture, load, clear, apply or attach that photo through a toolbar, context menus and
' file drag-and-drop. AssetManifest.Current.CurrentPhoto is the shared state: capture, file load
' and Clear all write to it, and the PropertyChanged handler routes the change to OnPhotoChanged,
' which swaps between preview and static image and recolours the status panel. The constructor
' must call InitMenus before SetupPreviewWindow, because SetupPreviewWindow toggles popup menus
' and checks device buttons that InitMenus creates. The camera only runs while IsControlVisible is
' True and no image is shown.
Imports ElriNor.DataModels
Imports TalriTia.Windows.Forms.AviCap
Imports Elvetix.Core.Win.UI
Imports Elvetix.Core.Win.UI.SharedResourceHelper
Imports ElriNor.Core
Imports Infragistics.Win.UltraWinToolbars

Public Class SnapshotControlAviCap
   Inherits SnapshotControlBase

   ''' <summary>
   ''' Status panel colours: yellow means no image, lime means the live camera is running, red means
   ''' a static photo is displayed.
   ''' </summary>
   Private Shared ReadOnly STATUS_NOIMAGE As Color = Color.Yellow
   Private Shared ReadOnly STATUS_LIVE As Color = Color.Lime
   Private Shared ReadOnly STATUS_STATIC As Color = Color.Red

   Private _previewWindow As PreviewWindow
   Private _liveCameraContextMenu As PopupMenuTool
   Private _noCameraContextMenu As PopupMenuTool
   Private _staticImageContextMenu As PopupMenuTool
   ''' <summary>
   ''' Read only when the static image context menu drops down; while True, the Add as Attachment
   ''' item is disabled.
   ''' </summary>
   Private _bImageAlreadyAttached As Boolean = False

   ''' <summary>
   ''' Backing field for IsControlVisible. It starts False, so the camera does not start during
   ''' construction even when a device is found.
   ''' </summary>
   Private _bIsControlVisible As Boolean = False
   Private _takePhotoPopupMenu As PopupMenuTool
   Private _getPhotoPopupMenu As PopupMenuTool

   Public Sub New()
      MyBase.New()

      InitializeComponent()

      ' Locks the toolbar so the user cannot rearrange or customise the menus built in InitMenus.
      UltraToolbarsManager1.ToolbarSettings.AllowCustomize = Infragistics.Win.DefaultableBoolean.False
      UltraToolbarsManager1.ToolbarSettings.BorderStyleDocked = Infragistics.Win.UIElementBorderStyle.None
      UltraToolbarsManager1.ToolbarSettings.FillEntireRow = Infragistics.Win.DefaultableBoolean.True
      UltraToolbarsManager1.ToolbarSettings.ToolDisplayStyle = ToolDisplayStyle.DefaultForToolType
      UltraToolbarsManager1.RuntimeCustomizationOptions = RuntimeCustomizationOptions.None
      UltraToolbarsManager1.LockToolbars = True

      ' Initialize
      pnlStatus.BackColor = STATUS_NOIMAGE
      btnApplyTo.Enabled = False

      ' The subscription on the shared manifest holds a reference to this control until
      ' CleanupResources removes it.
      AddHandler AssetManifest.Current.PropertyChanged, AddressOf AssetManifest_PropertyChanged

      ' Order matters: SetupPreviewWindow dereferences _takePhotoPopupMenu, _getPhotoPopupMenu and
      ' the "Dev.None" tool, all created by InitMenus.
      InitMenus()
      SetupPreviewWindow()
   End Sub

   Private Sub CleanupResources()
      RemoveHandler AssetManifest.Current.PropertyChanged, AddressOf AssetManifest_PropertyChanged

      pbPreview.Image = Nothing
   End Sub

   ''' <summary>
   ''' Only "CurrentPhoto" changes are acted on; every other property change is ignored.
   ''' </summary>
   Protected Sub AssetManifest_PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
      Select Case e.PropertyName
         Case "CurrentPhoto"
            OnPhotoChanged()
         Case Else
      End Select
   End Sub

   ''' <summary>
   ''' Switches the display to match the manifest photo. With no photo it clears the picture box and
   ''' tries to restart the camera; with a photo it stops the camera and shows the image with red
   ''' status.
   ''' </summary>
   Protected Sub OnPhotoChanged()
      Dim currentPhoto As AssetPhoto = AssetManifest.Current.CurrentPhoto
      UltraToolbarsManager1.Tools("ClearImage").SharedProps.Enabled = (currentPhoto IsNot Nothing)
      If currentPhoto Is Nothing Then
         pnlStatus.BackColor = STATUS_NOIMAGE
         btnApplyTo.Enabled = False
         pbPreview.Image = Nothing
         ' The picture box is cleared before this call because StartPreview refuses to run while
         ' HasImage is True.
         StartPreview()
      Else
         ' Display new image
         StopPreview()
         pbPreview.Image = currentPhoto.Image

         btnApplyTo.Enabled = True
         ' Set after StopPreview so the colour ends red even if StopPreview left it unchanged.
         pnlStatus.BackColor = STATUS_STATIC
      End If
   End Sub

   Public Overrides Property IsControlVisible As Boolean
      Get
         Return _bIsControlVisible
      End Get
      Set(value As Boolean)
         ' Only a real change acts, so setting the same value twice neither restarts nor re-stops
         ' the camera.
         If value <> Me.IsControlVisible Then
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
   ''' Rebuilds the preview window from the saved camera setting. Nothing selects the first device
   ''' if any; -1 (written by "Dev.None") creates no window and skips enumeration; an index out of
   ''' range also creates none. For example, a value of 2 with three devices uses devices(2), but
   ''' with two devices it gives no window.
   ''' </summary>
   Private Sub SetupPreviewWindow()
      ' The old window is stopped, unhooked and disposed before replacement, so its click handler
      ' cannot fire TakePhoto on a discarded window.
      If _previewWindow IsNot Nothing Then
         _previewWindow.Stop()
         RemoveHandler _previewWindow.MouseClick, AddressOf PreviewWindow_MouseClick
         _previewWindow.Dispose()
         _previewWindow = Nothing
         pnlStatus.Visible = False
      End If

      ' The stored value is used as a position in the GetCaptureDevices array.
      Dim cameraId As Integer? = ZenneRixData.GetClientSettings().Misc.WebCameraId

      If Not cameraId.HasValue Then
         Dim devices As CaptureDevice() = CaptureDevice.GetCaptureDevices()
         If devices.Length > 0 Then
            _previewWindow = New PreviewWindow(pbPreview, devices(0))
         End If
      ElseIf cameraId.Value >= 0 Then
         Dim devices As CaptureDevice() = CaptureDevice.GetCaptureDevices()
         If devices.Length > cameraId.Value Then
            _previewWindow = New PreviewWindow(pbPreview, devices(cameraId.Value))
         End If
      End If
      If _previewWindow IsNot Nothing Then
         ' The new window starts hidden; only StartPreview shows it, and only when the control is
         ' visible and has no image.
         _previewWindow.Hide()
         pnlStatus.Visible = True
         AddHandler _previewWindow.MouseClick, AddressOf PreviewWindow_MouseClick
         ' Exactly one of Take Photo or Get Photo is visible on the toolbar: Take Photo when a
         ' camera exists, Get Photo (file open only) when none does.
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
   ''' Checks the device button for the active camera. It falls back to "Dev.None" when there is no
   ''' window or no button exists for that device's Id. The device buttons share one option set, so
   ''' checking one replaces the previous choice.
   ''' </summary>
   Private Sub UpdateSelectedCameraDeviceOnMenu()
      If _previewWindow IsNot Nothing Then
         ' Key format must match the "Dev." & device.Id keys built in InitMenus.
         Dim strToolKey As String = "Dev." & _previewWindow.CaptureDevice.Id.ToString()
         If UltraToolbarsManager1.Tools.Exists(strToolKey) Then
            CType(UltraToolbarsManager1.Tools.Item(strToolKey), StateButtonTool).Checked = True
            Exit Sub
         End If
      End If
      CType(UltraToolbarsManager1.Tools.Item("Dev.None"), StateButtonTool).Checked = True
   End Sub

   ''' <summary>
   ''' Builds the whole tool tree. Each tool is registered in UltraToolbarsManager1.Tools first and
   ''' then placed into menus by key, and the same key can appear in several menus. The keys used
   ''' here are the ones ToolClick dispatches on.
   ''' </summary>
   Private Sub InitMenus()
      _takePhotoPopupMenu = New PopupMenuTool("TakePhoto")
      With _takePhotoPopupMenu.SharedProps
         .Caption = "Take Photo"
         .AppearancesSmall.Appearance.Image = ZenneRixUiHelper.SelectImage(CameraShutter_Light_Small, CameraShutter_Dark_HighContrast_Small)
         .AppearancesSmall.HotTrackAppearanceOnToolbar.Image = ZenneRixUiHelper.SelectImage(CameraShutter_Dark_Small, CameraShutter_Dark_HighContrast_Small)
      End With
      _takePhotoPopupMenu.CustomizedDisplayStyle = ToolDisplayStyle.ImageAndText
      _takePhotoPopupMenu.DropDownArrowStyle = DropDownArrowStyle.Segmented
      UltraToolbarsManager1.Tools.Add(_takePhotoPopupMenu)

      _getPhotoPopupMenu = New PopupMenuTool("GetPhoto")
      With _getPhotoPopupMenu.SharedProps
         .Caption = "Get Photo"
         .AppearancesSmall.Appearance.Image = FolderOpen_Dark_16x16
         .AppearancesSmall.HotTrackAppearanceOnToolbar.Image = FolderOpen_Dark_16x16
      End With
      _getPhotoPopupMenu.CustomizedDisplayStyle = ToolDisplayStyle.ImageAndText
      _getPhotoPopupMenu.DropDownArrowStyle = DropDownArrowStyle.Segmented
      UltraToolbarsManager1.Tools.Add(_getPhotoPopupMenu)

      ' Device selection option set for menus
      Dim deviceSelectionOptionSet = UltraToolbarsManager1.OptionSets(UltraToolbarsManager1.OptionSets.Add(False, "DeviceSelectionOptionSet"))

      ' Choose Devices...
      Dim captureDevicesPopupMenu As PopupMenuTool = New PopupMenuTool("CaptureDevicesPopupMenu")
      With captureDevicesPopupMenu.SharedProps
         .Caption = "Imaging Devices"
         .AppearancesSmall.Appearance.Image = ZenneRixUiHelper.SelectImage(Photo_Dark_Small, Photo_Dark_HighContrast_Small)
      End With
      UltraToolbarsManager1.Tools.Add(captureDevicesPopupMenu)
      _takePhotoPopupMenu.Tools.AddTool(captureDevicesPopupMenu.Key)
      _getPhotoPopupMenu.Tools.AddTool(captureDevicesPopupMenu.Key)
      ' Checked by default; SetupPreviewWindow later moves the check to the real device through
      ' UpdateSelectedCameraDeviceOnMenu.
      Dim NoneTool As New StateButtonTool("Dev.None")
      NoneTool.OptionSet = deviceSelectionOptionSet
      With NoneTool.SharedProps
         .Caption = "<none>"
      End With
      NoneTool.Checked = True
      UltraToolbarsManager1.Tools.Add(NoneTool)
      captureDevicesPopupMenu.Tools.AddTool(NoneTool.Key)
      ' The device list reflects the devices present when the control is built; SetupPreviewWindow
      ' enumerates again independently.
      For Each device In CaptureDevice.GetCaptureDevices()
         Dim currentTool As New StateButtonTool("Dev." & device.Id.ToString())
         With currentTool.SharedProps
            ' The device is kept in Tag, but ToolClick reads the Id back from the key text
            ' instead.
            .Tag = device
            .Caption = device.Name
         End With
         currentTool.OptionSet = deviceSelectionOptionSet
         UltraToolbarsManager1.Tools.Add(currentTool)
         captureDevicesPopupMenu.Tools.AddTool(currentTool.Key)
      Next

      ' Select Existing Image
      Dim selectImageTool As New ButtonTool("SelectExistingImage")
      With selectImageTool.SharedProps
         .Caption = "Select Existing Image"
         .AppearancesSmall.Appearance.Image = FolderOpen_Dark_16x16
         .AppearancesSmall.HotTrackAppearanceOnToolbar.Image = FolderOpen_Dark_16x16
      End With
      UltraToolbarsManager1.Tools.Add(selectImageTool)
      _takePhotoPopupMenu.Tools.AddTool(selectImageTool.Key)

      ' Snap Photo
      Dim showSnapshotDialogTool As New ButtonTool("ShowSnapshotDialog")
      With showSnapshotDialogTool.SharedProps
         .Caption = "Show Snapshot Dialog"
      End With
      UltraToolbarsManager1.Tools.Add(showSnapshotDialogTool)
      ' IsFirstInGroup draws a separator above this item in the Take Photo menu.
      _takePhotoPopupMenu.Tools.AddTool(showSnapshotDialogTool.Key).InstanceProps.IsFirstInGroup = True

      ' Clear Image
      Dim clearImageTool As New ButtonTool("ClearImage")
      With clearImageTool.SharedProps
         .Caption = "Clear"
         .AppearancesSmall.Appearance.Image = Delete_Small
         ' Starts disabled; OnPhotoChanged enables it whenever the manifest holds a photo.
         .Enabled = False
      End With
      UltraToolbarsManager1.Tools.Add(clearImageTool)
      _takePhotoPopupMenu.Tools.AddTool(clearImageTool.Key).InstanceProps.IsFirstInGroup = True
      _getPhotoPopupMenu.Tools.AddTool(clearImageTool.Key).InstanceProps.IsFirstInGroup = True

      ' Apply To popup
      Dim applyToPopupMenu As New PopupMenuTool("ApplyToPopupMenu")
      With applyToPopupMenu.SharedProps
         .Caption = "Apply To"
      End With
      UltraToolbarsManager1.Tools.Add(applyToPopupMenu)
      ' ... Apply To Selected Assets
      Dim applyToSelectedAssetsTool As New ButtonTool("ApplyToSelected")
      With applyToSelectedAssetsTool.SharedProps
         .Caption = "Selected"
         .AppearancesSmall.Appearance.Image = ZenneRixUiHelper.SelectImage(ApplyToSelectedAssets_Dark_Small, ApplyToSelectedAssets_Dark_HighContrast_Small)
      End With
      UltraToolbarsManager1.Tools.Add(applyToSelectedAssetsTool)
      applyToPopupMenu.Tools.AddTool(applyToSelectedAssetsTool.Key)
      ' ... Apply To All Assets
      Dim applyToAllAssetsTool As New ButtonTool("ApplyToAll")
      With applyToAllAssetsTool.SharedProps
         .Caption = "All"
         .AppearancesSmall.Appearance.Image = ZenneRixUiHelper.SelectImage(ApplyToAllAssets_Dark_Small, ApplyToAllAssets_Dark_HighContrast_16x16)
      End With
      UltraToolbarsManager1.Tools.Add(applyToAllAssetsTool)
      applyToPopupMenu.Tools.AddTool(applyToAllAssetsTool.Key)
      ' TakePhoto drops this menu down right after a capture so the user can apply the new photo
      ' at once.
      btnApplyTo.PopupItem = applyToPopupMenu

      ' Attachment popup
      Dim addAsAttachmentPopupMenu As New PopupMenuTool("AddAsAttachment")
      With addAsAttachmentPopupMenu.SharedProps
         .Caption = "Add as Attachment"
         .AppearancesSmall.Appearance.Image = ZenneRixUiHelper.SelectImage(AttachFile_Dark_Small, AttachFile_Dark_HighContrast_16x16)
      End With
      addAsAttachmentPopupMenu.DropDownArrowStyle = DropDownArrowStyle.Segmented
      UltraToolbarsManager1.Tools.Add(addAsAttachmentPopupMenu)
      ' ... Attach To Selected Assets
      Dim attachToSelectedAssetsTool As New ButtonTool("AttachToSelectedAssets")
      With attachToSelectedAssetsTool.SharedProps
         .Caption = "Attach to Selected Assets"
         .AppearancesSmall.Appearance.Image = ZenneRixUiHelper.SelectImage(ApplyToSelectedAssets_Dark_Small, ApplyToSelectedAssets_Dark_HighContrast_Small)
      End With
      UltraToolbarsManager1.Tools.Add(attachToSelectedAssetsTool)
      addAsAttachmentPopupMenu.Tools.AddTool(attachToSelectedAssetsTool.Key)
      ' ... Attach To All Assets
      Dim attachToAllAssetsTool As New ButtonTool("AttachToAllAssets")
      With attachToAllAssetsTool.SharedProps
         .Caption = "Attach to All Assets"
         .AppearancesSmall.Appearance.Image = ZenneRixUiHelper.SelectImage(ApplyToAllAssets_Dark_Small, ApplyToAllAssets_Dark_HighContrast_16x16)
      End With
      UltraToolbarsManager1.Tools.Add(attachToAllAssetsTool)
      addAsAttachmentPopupMenu.Tools.AddTool(attachToAllAssetsTool.Key)

      ' Create Live Camera Toolbar
      Dim toolbar As UltraToolbar = New UltraToolbar("toolbar")
      Me.UltraToolbarsManager1.Toolbars.AddRange(New UltraToolbar() {toolbar})
      toolbar.Tools.AddTool(_takePhotoPopupMenu.Key)
      toolbar.Tools.AddTool(_getPhotoPopupMenu.Key)
      toolbar.Tools.AddTool(clearImageTool.Key).InstanceProps.IsFirstInGroup = True

      ' Create the live camera Picture Box context menu
      _liveCameraContextMenu = New PopupMenuTool("LiveCameraContextMenu")
      _staticImageContextMenu = New PopupMenuTool("StaticImageContextMenu")
      _noCameraContextMenu = New PopupMenuTool("NoCameraContextMenu")
      UltraToolbarsManager1.Tools.Add(_liveCameraContextMenu)
      UltraToolbarsManager1.Tools.Add(_staticImageContextMenu)
      UltraToolbarsManager1.Tools.Add(_noCameraContextMenu)

      ' Copies the Take Photo menu's items as they stand now, so items added to that menu after
      ' this loop do not appear in the live camera context menu.
      For Each tool As ToolBase In _takePhotoPopupMenu.Tools
         _liveCameraContextMenu.Tools.AddTool(tool.Key)
      Next
      ' The static image menu offers attach, load and clear, but no capture.
      _staticImageContextMenu.Tools.AddTool(addAsAttachmentPopupMenu.Key)
      _staticImageContextMenu.Tools.AddTool(selectImageTool.Key).InstanceProps.IsFirstInGroup = True
      _staticImageContextMenu.Tools.AddTool(clearImageTool.Key).InstanceProps.IsFirstInGroup = True
   End Sub

   ''' <summary>
   ''' Reflects what the picture box shows, not the manifest, so it stays False while the camera is
   ''' streaming.
   ''' </summary>
   Public ReadOnly Property HasImage As Boolean
      Get
         Return (pbPreview.Image IsNot Nothing)
      End Get
   End Property

   ''' <summary>
   ''' Grabs a frame and publishes it as the manifest photo, relying on the CurrentPhoto change
   ''' notification to switch the display to the static image. The window is then stopped and
   ''' hidden, and the Apply To menu is opened for the new photo.
   ''' </summary>
   Public Sub TakePhoto()
      If _previewWindow.Enabled Then

         ' Take the picture
         Dim newPhoto As Image = _previewWindow.AcquireImage()
         AssetManifest.Current.CurrentPhoto = New AssetPhoto(newPhoto)
         _previewWindow.Stop()
         _previewWindow.Hide()

         btnApplyTo.DropDown()
      End If
   End Sub

   Private Sub UpdateStatus()
   End Sub

   ''' <summary>
   ''' Starts the camera only when all three hold: no image shown, a preview window exists, and the
   ''' control is visible.
   ''' </summary>
   Public Sub StartPreview()
      If Not HasImage AndAlso _previewWindow IsNot Nothing AndAlso Me.IsControlVisible Then
         ' Start the webcam and change the background color of the status label
         _previewWindow.Show()
         _previewWindow.Start()
         pnlStatus.BackColor = STATUS_LIVE
      End If
   End Sub

   ''' <summary>
   ''' Always stops and hides an existing window. The colour changes only while the window is
   ''' Enabled: yellow with no image, red with one.
   ''' </summary>
   Public Sub StopPreview()
      If _previewWindow IsNot Nothing Then
         ' Stop the webcam and change the background color of the status label
         _previewWindow.Stop()
         _previewWindow.Hide()
         If _previewWindow.Enabled Then
            If pbPreview.Image Is Nothing Then
               pnlStatus.BackColor = STATUS_NOIMAGE
            Else
               pnlStatus.BackColor = STATUS_STATIC
            End If
         End If
      End If
   End Sub

   ''' <summary>
   ''' Clicks on the live camera surface: left captures a photo, right opens the live camera menu at
   ''' the click point.
   ''' </summary>
   Private Sub PreviewWindow_MouseClick(sender As Object, e As MouseEventArgs)
      Select Case e.Button
         Case MouseButtons.Left
            TakePhoto()
         Case MouseButtons.Right
            If _previewWindow IsNot Nothing AndAlso _previewWindow.Enabled Then
               ' e.Location is converted through pbPreview to screen coordinates, and the menu is
               ' shown relative to pbPreview.
               CType(_liveCameraContextMenu, Infragistics.Win.UltraWinToolbars.PopupToolBase).ShowPopup(pbPreview.PointToScreen(e.Location), pbPreview)
            End If
      End Select
   End Sub

   ''' <summary>
   ''' Clicks on the picture box itself: left does nothing, right always opens the static image
   ''' menu, even with no image.
   ''' </summary>
   Private Sub pbPreview_Click(sender As Object, e As MouseEventArgs) Handles pbPreview.MouseClick
      Select Case e.Button
         Case MouseButtons.Left
         Case MouseButtons.Right
            CType(_staticImageContextMenu, Infragistics.Win.UltraWinToolbars.PopupToolBase).ShowPopup(pbPreview.PointToScreen(e.Location), pbPreview)
      End Select
   End Sub

   ''' <summary>
   ''' Opens a single-file image picker and hands the chosen path to SelectExistingImageFile; the
   ''' dialog is disposed in Finally even if loading throws.
   ''' </summary>
   Private Sub ShowOpenImageFileDialog()
      Dim dlg As OpenFileDialog
      dlg = New OpenFileDialog()
      dlg.CheckFileExists = True
      ' Same five extensions that IsImageFile accepts for drag-and-drop.
      dlg.Filter = "All Image Files (JPEG,GIF,PNG,BMP)|*.jpg;*.jpeg;*.gif;*.png;*.bmp"
      dlg.Multiselect = False
      Try
         If dlg.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            SelectExistingImageFile(dlg.FileName)
         End If
      Finally
         dlg.Dispose()
         dlg = Nothing
      End Try
   End Sub

   ''' <summary>
   ''' Loads an image from disk and makes it the manifest photo. Missing paths and Nothing
   ''' (File.Exists returns False) are ignored silently.
   ''' </summary>
   Private Sub SelectExistingImageFile(filepath As String)
      If System.IO.File.Exists(filepath) Then

         Try
            ' Load from disk
            StopPreview()
            Dim loadedImage As Image = Image.FromFile(filepath)
            AssetManifest.Current.CurrentPhoto = New AssetPhoto(loadedImage)
         Catch ex As Exception
            StartPreview()
            MessageBoxHelper.ShowErrorMessage(Me, "An error occurred opening the file: '" & filepath & "'", ex)
         End Try
      End If
   End Sub

   ''' <summary>
   ''' Refreshes the Add as Attachment item each time the static image menu opens, so it follows the
   ''' current _bImageAlreadyAttached value.
   ''' </summary>
   Private Sub UltraToolbarsManager1_BeforeToolDropdown(sender As Object, e As BeforeToolDropdownEventArgs) Handles UltraToolbarsManager1.BeforeToolDropdown
      If e.Tool Is _staticImageContextMenu Then
         UltraToolbarsManager1.Tools.Item("AddAsAttachment").SharedProps.Enabled = Not _bImageAlreadyAttached
      End If
   End Sub

   ''' <summary>
   ''' Dispatches every tool click by key. Device keys are parsed: "Dev.3" gives Substring(4) = "3",
   ''' so the setting becomes 3, the window is rebuilt and the preview started. "Dev.None" writes -1
   ''' and rebuilds without starting, since no window is created.
   ''' </summary>
   Private Sub UltraToolbarsManager1_ToolClick(sender As Object, e As ToolClickEventArgs) Handles UltraToolbarsManager1.ToolClick
      Select Case e.Tool.Key
         Case "TakePhoto"
            TakePhoto()
         ' The Get Photo button, shown only without a camera, and Select Existing Image both open
         ' the file picker.
         Case "SelectExistingImage", "GetPhoto"
            ShowOpenImageFileDialog()
         ' Matched so the click does not reach the device-key branch; no action is taken.
         Case "ShowSnapshotDialog"
         Case "ClearImage"
            ' Clearing goes through the manifest, and OnPhotoChanged then empties the picture box
            ' and restarts the camera.
            AssetManifest.Current.CurrentPhoto = Nothing
         Case "ApplyToSelected"
            Dim currentPhotoApplyTo As AssetPhoto = AssetManifest.Current.CurrentPhoto
            If currentPhotoApplyTo IsNot Nothing Then
               ' Apply actions do nothing without a photo; Selected and All differ only in the
               ' ValueAssignmentOptions passed.
               AssetManifest.Current.AddPhoto(currentPhotoApplyTo, ValueAssignmentOptions.AdjustSelectAssets)
            End If
         Case "ApplyToAll"
            Dim currentPhotoApplyTo As AssetPhoto = AssetManifest.Current.CurrentPhoto
            If currentPhotoApplyTo IsNot Nothing Then
               AssetManifest.Current.AddPhoto(currentPhotoApplyTo, ValueAssignmentOptions.AdjustAllAssets)
            End If
         Case "AddAsAttachment"
            ShowAddAsAttachmentDialog()
         Case "AttachToSelectedAssets"
            AddFile(ValueAssignmentOptions.AdjustSelectAssets)
         Case "AttachToAllAssets"
            AddFile(ValueAssignmentOptions.AdjustAllAssets)
         Case Else
            If e.Tool.Key.Equals("Dev.None") Then
               ZenneRixData.GetClientSettings().Misc.WebCameraId = -1
               SetupPreviewWindow()
            ElseIf e.Tool.Key.StartsWith("Dev.") Then
               Dim id As Integer = Convert.ToInt32(e.Tool.Key.Substring(4))
               ZenneRixData.GetClientSettings().Misc.WebCameraId = id
               SetupPreviewWindow()
               StartPreview()
            End If
      End Select
   End Sub

   ''' <summary>
   ''' Attaches the current photo's image as a file to the assets chosen by attachOption. Errors are
   ''' shown to the user and not rethrown, and with no photo nothing happens.
   ''' </summary>
   Private Sub AddFile(attachOption As ValueAssignmentOptions)
      If AssetManifest.Current.CurrentPhoto IsNot Nothing Then
         Try
            AssetManifest.Current.AddFile(AssetManifest.Current.CurrentPhoto.Image, attachOption)
         Catch ex As Exception
            MessageBoxHelper.ShowAddFileErrorMessage(ex, String.Empty)
         End Try
      End If
   End Sub

   ''' <summary>
   ''' Whatever the user picks in the prompt is passed straight to AddFile as the target option.
   ''' </summary>
   Sub ShowAddAsAttachmentDialog()
      AddFile(ApplyToAssetsDialog.PromptUser())
   End Sub

   ''' <summary>
   ''' Case-insensitive extension check: "photo.JpG" gives ".JpG", which matches ".JPG". A name with
   ''' no extension gives an empty extension and returns False, as do Nothing and "".
   ''' </summary>
   Private Function IsImageFile(filename As String) As Boolean
      If String.IsNullOrEmpty(filename) Then
         Return False
      End If
      Dim ext = System.IO.Path.GetExtension(filename)

      Dim imageExts As String() = New String() {".PNG", ".BMP", ".JPG", ".JPEG", ".GIF"}
      For Each imageExt In imageExts
         If String.Equals(imageExt, ext, StringComparison.OrdinalIgnoreCase) Then
            Return True
         End If
      Next

      Return False
   End Function

   ''' <summary>
   ''' Returns the first image path in array order. For example, {"a.txt", "b.png", "c.jpg"} gives
   ''' "b.png". Returns Nothing for a Nothing array or when no entry is an image.
   ''' </summary>
   Private Function GetFirstImageFile(files As String()) As String
      If files Is Nothing Then
         Return Nothing
      End If
      For Each file In files
         If IsImageFile(file) Then
            Return file
         End If
      Next
      Return Nothing
   End Function

   ''' <summary>
   ''' Shows the copy cursor only when the dragged file list holds at least one image file; any
   ''' other data gets DragDropEffects.None.
   ''' </summary>
   Private Sub Image_DragEnter(sender As Object, e As DragEventArgs) Handles SnapshotControl2_Fill_Panel.DragEnter
      If e.Data.GetDataPresent(DataFormats.FileDrop) Then
         Dim files() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())

         Dim fileToImport As String = GetFirstImageFile(files)
         If Not String.IsNullOrEmpty(fileToImport) Then
            e.Effect = DragDropEffects.Copy
            Exit Sub
         End If
      End If

      e.Effect = DragDropEffects.None
   End Sub

   ''' <summary>
   ''' Only the first image in the drop is loaded. If none qualifies, Nothing is passed on and
   ''' SelectExistingImageFile ignores it.
   ''' </summary>
   Private Sub Image_DragDrop(sender As Object, e As DragEventArgs) Handles SnapshotControl2_Fill_Panel.DragDrop
      If e.Data.GetDataPresent(DataFormats.FileDrop) Then
         Dim files() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())

         SelectExistingImageFile(GetFirstImageFile(files))
      End If
   End Sub
End Class
