' Hosts one tab per asset ID, each holding an AssetDetailsControl, and acts as a multi-document
' viewer for asset details. ShowAsset either re-selects the tab already keyed by the ID or builds
' a new control and tab. Closing happens through the tab's close button or the control's
' CloseButtonClicked event. Either way TabClosed clears and disposes the control, removes the tab,
' and closes and disposes the form once no tabs remain. The tab key is the asset ID, and it drives
' both the duplicate lookup and the window title.
Imports Infragistics.Shared
Imports Infragistics.Win.UltraWinTabs
Imports Infragistics.Win.UltraWinTabControl
Imports ElriNor.Core


Public Class AssetDetailsDialog
    Private Class AssetTabTag
        Property AssetId As String
        Property AssetControl As AssetDetailsControl
    End Class

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        tabAssets.CloseButtonLocation = TabCloseButtonLocation.HeaderArea
        ' The Office2013 style is used only while the dialog shows a single tab. ShowAsset
        ' switches it to Default when a second tab is added.
        tabAssets.Style = UltraTabControlStyle.Office2013

    End Sub
    Public Sub ShowAsset(assetId As String, bCanEdit As Boolean)
        Dim ctl As AssetDetailsControl

        ' Tabs are keyed by asset ID, so asking for the same asset again only re-selects its tab.
        ' In that case bCanEdit is not reapplied to the existing control.
        If tabAssets.Tabs.Exists(assetId) Then
            Dim oldTab = tabAssets.Tabs(assetId)
            tabAssets.SelectedTab = oldTab
            tabAssets.ActiveTab = oldTab

            Return
        End If

        ' This check runs before the add, so a count of 1 or more means the new tab will be the
        ' second or a later one.
        If tabAssets.Tabs.Count >= 1 Then
            tabAssets.Style = UltraTabControlStyle.Default
        End If

        ctl = New AssetDetailsControl
        ctl.AssignData(assetId, bCanEdit)

        ' The asset ID is used as both key and caption. The key is what Exists and the title bar
        ' read.
        Dim newTab = tabAssets.Tabs.Add(assetId, assetId)
        AddHandler ctl.CloseButtonClicked, AddressOf assetDetails_CloseButtonClicked
        ctl.Dock = DockStyle.Fill
        newTab.CloseButtonVisibility = TabCloseButtonVisibility.Always
        newTab.TabPage.Controls.Add(ctl)
        tabAssets.ActiveTab = newTab
        tabAssets.SelectedTab = newTab

    End Sub

    ''' <summary>
    ''' Closes whichever tab is active, not the one holding the sender. It relies on the clicked
    ''' control sitting in the active tab.
    ''' </summary>
    Public Sub assetDetails_CloseButtonClicked(sender As Object, e As EventArgs)
        If tabAssets.ActiveTab IsNot Nothing Then
            tabAssets.ActiveTab.Close()
        End If
    End Sub

    Public Property SelectedAssetHistory As Integer?
        Get
            Return CType(Nothing, Integer?)
        End Get
        Set(value As Integer?)
            SelectedAssetDetailsControl.SelectedAssetHistory = value
        End Set
    End Property

    ''' <summary>
    ''' Expects the tab page's first control to be an AssetDetailsControl, as ShowAsset arranges.
    ''' Returns Nothing when no tab is selected, so the SelectedAssetHistory setter needs a selected
    ''' tab.
    ''' </summary>
    Public ReadOnly Property SelectedAssetDetailsControl As AssetDetailsControl
        Get
            Dim activeControl As AssetDetailsControl

            If tabAssets.SelectedTab IsNot Nothing Then
                activeControl = CType(tabAssets.SelectedTab.TabPage.Controls(0), AssetDetailsControl)
            Else
                activeControl = Nothing
            End If

            Return activeControl
        End Get
    End Property

    Private Sub tabAssets_TabClosing(sender As Object, e As TabClosingEventArgs) Handles tabAssets.TabClosing
    End Sub

    ''' <summary>
    ''' Every closed tab has its control cleared and disposed and the tab removed. When the last tab
    ''' goes, the whole dialog closes and is disposed.
    ''' </summary>
    Private Sub tabAssets_TabClosed(sender As Object, e As TabClosedEventArgs) Handles tabAssets.TabClosed
        Dim assetControl As AssetDetailsControl

        assetControl = CType(e.Tab.TabPage.Controls(0), AssetDetailsControl)
        assetControl.Clear()
        assetControl.Dispose()
        tabAssets.Tabs.Remove(e.Tab)

        If tabAssets.Tabs.Count <= 0 Then
            Close()
            Me.Dispose()
        End If
    End Sub

    Private Sub AssetDetailsDialog_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        If e.CloseReason = CloseReason.UserClosing Then
            ' Walks from the last index down to 0, so tabs removed by TabClosed do not shift the
            ' indices still to be visited.
            For ii As Integer = tabAssets.Tabs.Count - 1 To 0 Step -1
                tabAssets.Tabs(ii).Close()
            Next
        End If
    End Sub

    Private Sub tabAssets_SelectedTabChanged(sender As Object, e As SelectedTabChangedEventArgs) Handles tabAssets.SelectedTabChanged
        ' The title is built from the asset name in the profile settings plus the selected tab's
        ' key, which is the asset ID.
        If tabAssets.SelectedTab IsNot Nothing Then Text = ZenneRixData.GetProfileSettings().SpeedConsole.AssetName & " Details - " & tabAssets.SelectedTab.Key
    End Sub
End Class
