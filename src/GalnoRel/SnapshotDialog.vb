Option Explicit On

Imports Infragistics.Win.Misc
Imports System.Runtime.InteropServices
Imports ElriNor.Core

Public Class SnapshotDialog

#Region " Win32 API Definitions. "

    Public Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Object) As Integer

    Public Declare Function SetWindowPos Lib "user32" (ByVal hwnd As Integer, ByVal hWndInsertAfter As Integer, ByVal x As Integer, ByVal y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal wFlags As Integer) As Integer

    Public Declare Function DestroyWindow Lib "user32" (ByVal hndw As Integer) As Boolean

    Public Declare Function capCreateCaptureWindowA Lib "avicap32.dll" (ByVal lpszWindowName As String, ByVal dwStyle As Integer, ByVal x As Integer, ByVal y As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal hWndParent As Integer, ByVal nID As Integer) As Integer

    Public Declare Function capGetDriverDescriptionA Lib "avicap32.dll" (ByVal wDriver As Integer, ByVal lpszName As String, ByVal cbName As Integer, ByVal lpszVer As String, ByVal cbVer As Integer) As Boolean

#End Region

#Region " Constants used for the Win32 video capture API. "
    ' NOTE: These values can be found in vfw.h
    Const WM_CAP = &H400
    Const WM_CAP_DRIVER_CONNECT = WM_CAP + 10
    Const WM_CAP_DRIVER_DISCONNECT = WM_CAP + 11
    Const WM_CAP_SET_SCALE = WM_CAP + 53
    Const WM_CAP_SET_PREVIEWRATE = WM_CAP + 52
    Const WM_CAP_EDIT_COPY = WM_CAP + 30
    Const WM_CAP_SET_PREVIEW = WM_CAP + 50
    Const WS_CHILD = &H40000000
    Const WS_VISIBLE = &H10000000

    Const SWP_NOMOVE = &H2
    Const SWP_NOSIZE = 1
    Const SWP_NOZORDER = &H4
    Const HWND_BOTTOM = 1
#End Region

#Region " Private class variables for the DLL calls back to WIN32 unmanaged code... "

    ''' <summary>
    ''' The list position, the driver index and this value must stay equal, since the connect
    ''' message uses it as the driver index.
    ''' </summary>
    Private DeviceID As Integer = 0
    Private hHwnd As Integer

    ''' <summary>
    ''' This stays Nothing unless Use Snapshot is clicked, so GetSnapshot returns Nothing after
    ''' Exit.
    ''' </summary>
    Private newImage As Image = Nothing

#End Region

    Private Sub SnapshotDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Adds the available devices to the list for the dialog.
        InitializeDeviceList()

        If ListedDevicesListBox.Items.Count > 0 Then  ' Chooses the first device in the list to begin with.

            RefreshButton.Enabled = True
            ' Setting the index raises SelectedIndexChanged, which starts the first preview.
            ListedDevicesListBox.SelectedIndex = 0

        Else
            ListedDevicesListBox.Items.Add("No Capture Devices")

            ' With only the placeholder item, a refresh would connect to the placeholder's
            ' position, so it is disabled.
            RefreshButton.Enabled = False
            SaveSnapshotButton.Enabled = False
            UseImageButton.Enabled = False
        End If

        UseImageButton.Enabled = False

    End Sub

    Private Sub SnapshotDialog_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        ' This runs on every close path, including Use Snapshot and Exit.
        ClosePreviewWindow()    ' If the form is closed, the preview should be closed and the device disconnected.

    End Sub

    Private Sub InitializeDeviceList()

        ' Loops through the capture drivers until no more device names are returned.
        Dim name As String = Space(100)
        Dim version As String = Space(100)
        Dim ok As Boolean
        Dim i As Integer = 0
        Do
            ' The call returns False past the last driver, which ends the loop; the trim removes
            ' the space padding of the 100-character buffers.
            ok = capGetDriverDescriptionA(i, name, 100, version, 100)
            If ok Then ListedDevicesListBox.Items.Add(name.Trim)

            i = i + 1
        Loop Until Not ok
    End Sub

    Private Sub RefreshButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshButton.Click

        Try
            ' The old capture window is closed first so only one exists at a time.
            ClosePreviewWindow()
            DeviceID = ListedDevicesListBox.SelectedIndex

            RefreshPreviewWindow()

            UseImageButton.Enabled = False

        Catch ex As Exception

            LoggingHandler.DisplayAndHandleError(ex, "An error occurred refreshing the image capture devices!")

        End Try
    End Sub

    Private Sub SaveSnapshotButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveSnapshotButton.Click

        ' This copies the current frame to the clipboard, replacing what the user had there; the
        ' frame is then read back as a Bitmap.
        SendMessage(hHwnd, WM_CAP_EDIT_COPY, 0, 0)

        Dim iData As IDataObject
        iData = Clipboard.GetDataObject

        'Paste function: If the Data is in Bitmap Format, then...
        If iData.GetDataPresent(GetType(System.Drawing.Bitmap)) Then
            Dim image As Image

            'Casting image type and passing a class type bitmap from passed image
            image = CType(iData.GetData(GetType(System.Drawing.Bitmap)), Image)

            ' Display the image in the WebcamPreviewBox...
            WebcamPreviewBox.Image = image
            UseImageButton.Enabled = True

            ' The capture window is a child of the preview box and would draw over the still, so
            ' the preview is closed here.
            ClosePreviewWindow()  '  Closes the preview for the taken image.
        End If
    End Sub

#Region " ReadOnly property used by designer to access the designed image for use on a label."
    ''' <summary>
    ''' Simply accesses the private variable containing the designed image for use on a label.
    ''' </summary>
    ''' <value>The new image to be used on a label in some shape or form.</value>
    ''' <returns>System Drawing Image</returns>
    ''' <remarks>This property is only used by the designer once the image has been designed.</remarks>
    Public ReadOnly Property GetSnapshot() As Image
        Get     ' Returns the currently designed image.
            Return newImage
        End Get
    End Property
#End Region

    Private Sub UseImageButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UseImageButton.Click

        newImage = WebcamPreviewBox.Image
        DialogResult = System.Windows.Forms.DialogResult.OK  '  Dialog result sets to OK...
        Close()

    End Sub

    Private Sub ExitButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitButton.Click
        ClosePreviewWindow()
    End Sub


    Private Sub ListedDevicesListBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListedDevicesListBox.SelectedIndexChanged
        ' Changes the DeviceID to the new selected item and refreshes the preview.
        ClosePreviewWindow()
        DeviceID = ListedDevicesListBox.SelectedIndex
        RefreshPreviewWindow()

    End Sub

#Region " Control the attached webcam on the system. "

    Private Sub RefreshPreviewWindow()
        ' This function connects to a webcam device and shows a REAL-TIME video feed from the device.
        hHwnd = capCreateCaptureWindowA(DeviceID.ToString, WS_VISIBLE Or WS_CHILD, 0, 0, WebcamPreviewBox.Width, WebcamPreviewBox.Height, WebcamPreviewBox.Handle.ToInt32, 0)


        ' A nonzero result means the driver connected; the driver index is passed as wParam.
        If Not SendMessage(hHwnd, WM_CAP_DRIVER_CONNECT, DeviceID, 0) = 0 Then

            Call SendMessage(hHwnd, WM_CAP_SET_SCALE, Convert.ToInt32(True), 0)
            ' The rate is milliseconds between frames: 66 ms gives about 15 frames per second.
            Call SendMessage(hHwnd, WM_CAP_SET_PREVIEWRATE, 66, 0)
            Call SendMessage(hHwnd, WM_CAP_SET_PREVIEW, Convert.ToInt32(True), 0)
            ' SWP_NOMOVE and SWP_NOZORDER leave position and z-order alone, so only the size is
            ' applied.
            Call SetWindowPos(hHwnd, HWND_BOTTOM, 0, 0, WebcamPreviewBox.Width, WebcamPreviewBox.Height, (SWP_NOMOVE Or SWP_NOZORDER))


            RefreshButton.Enabled = True
            SaveSnapshotButton.Enabled = True

        Else
            ' On a failed connect the window is destroyed so the preview box is not left covered;
            ' Refresh stays enabled to retry.
            DestroyWindow(hHwnd)
            SaveSnapshotButton.Enabled = False
            RefreshButton.Enabled = True

        End If


    End Sub

    Private Sub ClosePreviewWindow()
        ' Disconnect from the webcam and destroy the preview window.

        SendMessage(hHwnd, WM_CAP_DRIVER_DISCONNECT, DeviceID, 0)
        DestroyWindow(hHwnd)
    End Sub

#End Region


End Class
