' Shows the current asset manifest's flags as cards in a grid and lets users add, edit and delete
' them through a button and a right-click menu. The constructor themes and binds the grid to the
' shared Flags collection, then subscribes to its added and cleared events; those handlers keep
' the "no alerts" label in step and can pop up the newest flag's details. Both deletion routes,
' the grid's own row deletion and the menu's delete tool, gather flag ids and funnel them into
' DeleteFlags, which confirms once and then deletes each flag. Adding, deleting and the context
' menu are gated on the AddElementEvent role, and CleanupResources detaches the two collection
' handlers.
Imports TalriTia.Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid
Imports Elvetix.Contracts.Data.Flags
Imports Elvetix.Contracts.Security
Imports Elvetix.Core.Win.UI
Imports Intra.DesktopClient.Resources
Imports Intra.Resources.Core

Public Class FlagControl
    Public Sub New()

        InitializeComponent()
        ZenneRixUiHelper.ApplyControlTheme(FlagGrid)
        AddFlagButton.Appearance.Image = SharedResourceHelper.Add_16x16_Small
        ' The label colour depends on whether the theme is in use.
        lblNoAlerts.Appearance.ForeColor = If(ZenneRixUiHelper.UseTheme, Color.Black, SystemColors.GrayText)
        ZenneRixUiHelper.SetupGridSharedDisplayLayout(FlagGrid)
        FlagGrid.DrawFilter = New Card_Caption_Images_DrawFilter
        ' The grid is bound to the same live collection that DeleteFlags removes from and whose
        ' events drive the label below.
        FlagGrid.DataSource = ElriNor.DataModels.AssetManifest.Current.Flags
        ' The label is only hidden here when flags already exist; later changes come through
        ' FlagAdded and FlagsCleared.
        If ElriNor.DataModels.AssetManifest.Current.Flags.Count > 0 Then Me.lblNoAlerts.Visible = False
        AddHandler ElriNor.DataModels.AssetManifest.Current.Flags.FlagAdded, AddressOf AssetManifestFlags_FlagAdded
        AddHandler ElriNor.DataModels.AssetManifest.Current.Flags.FlagsCleared, AddressOf AssetManifestFlags_FlagsCleared
        InitContextMenu()
        InitResourceStrings()
    End Sub
    Private Sub InitResourceStrings()
        Me.AddFlagButton.Text = ResourceValuesContext.Instance.GetString("add_alert") & "..."
        Me.lblNoAlerts.Text = ResourceValuesContext.Instance.GetString("no_alerts")
    End Sub
    Private Sub CleanupResources()
        ' AddressOf the same method yields an equal delegate, so these calls detach exactly the
        ' handlers attached in the constructor.
        RemoveHandler ElriNor.DataModels.AssetManifest.Current.Flags.FlagAdded, AddressOf AssetManifestFlags_FlagAdded
        RemoveHandler ElriNor.DataModels.AssetManifest.Current.Flags.FlagsCleared, AddressOf AssetManifestFlags_FlagsCleared
    End Sub
    Private Sub AssetManifestFlags_FlagAdded(sender As Object, e As EventArgs)
        Me.lblNoAlerts.Visible = False
        ' The intrusive setting is read on every addition, so a settings change applies to the
        ' next added flag.
        If Core.ZenneRixData.GetClientSettings().Main.AreFlagsIntrusive Then
            ' If LastAddedFlag is Nothing, only the label is updated and no dialog opens.
            Dim flag As FlagRecord = ElriNor.DataModels.AssetManifest.Current.Flags.LastAddedFlag
            If Not flag Is Nothing Then
                IntraRuntimeHelper.ShowAlertDetailsDialog(Me, flag)
            End If
        End If
    End Sub
    Private Sub InitContextMenu()
        ' Each tool's key must be unique within FlagsToolbarManager; ToolClick dispatches on these
        ' keys.
        flagsGridContextMenu = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("FlagsGridContextMenu")

        addFlagPopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("AddFlagMenu")
        With addFlagPopupMenuTool.SharedProps
            .Caption = ResourceValuesContext.Instance.GetString("add_alert")
            .AppearancesSmall.Appearance.Image = Elvetix.Core.Win.UI.FontIcons.IconFontHelper.CreateImage2("{mao-add-circle}", 16, 16, Color.Green, Color.White)
        End With

        addRecipientFlagTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddRecipientFlag")
        addRecipientFlagTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("person_place_alert")
        addRecipientFlagTool.SharedProps.AppearancesSmall.Appearance.Image = ZenneRixUiHelper.SelectImage(SharedResourceHelper.RecipLoc_Dark_Small, SharedResourceHelper.RecipLoc_Dark_HighContrast_Small)

        addAssetFlagTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddAssetFlag")
        ' The caption joins the profile's asset name with the localized word for an alert.
        addAssetFlagTool.SharedProps.Caption = Core.ZenneRixData.GetProfileSettings().SpeedConsole.AssetName & " " & ResourceValuesContext.Instance.GetString("alert")
        addAssetFlagTool.SharedProps.AppearancesSmall.Appearance.Image = SharedResourceHelper.Asset_Dark_HighContrast_16x16

        editFlagTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("EditFlag")
        editFlagTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("edit_alert")
        editFlagTool.SharedProps.AppearancesSmall.Appearance.Image = SharedResourceHelper.Edit_Small

        deleteFlagTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DeleteFlag")
        deleteFlagTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("delete_alerts")
        deleteFlagTool.SharedProps.AppearancesSmall.Appearance.Image = Elvetix.Core.Win.UI.FontIcons.IconFontHelper.CreateImage2("{fal-times}", 16, 16, ThemeIcons.DeleteItemColor, Color.Transparent)

        ' Tools must be registered with the manager before the menus below can reference them by
        ' key.
        Me.FlagsToolbarManager.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {Me.flagsGridContextMenu, Me.addFlagPopupMenuTool, Me.addRecipientFlagTool, Me.addAssetFlagTool, Me.editFlagTool, Me.deleteFlagTool})
        Me.addFlagPopupMenuTool.Tools.AddToolRange({addRecipientFlagTool.Key, addAssetFlagTool.Key})
        Me.flagsGridContextMenu.Tools.AddTool(addFlagPopupMenuTool.Key)
        ' IsFirstInGroup draws a separator above Edit and again above Delete.
        Me.flagsGridContextMenu.Tools.AddTool(editFlagTool.Key).InstanceProps.IsFirstInGroup = True
        Me.flagsGridContextMenu.Tools.AddTool(deleteFlagTool.Key).InstanceProps.IsFirstInGroup = True

        ' The button opens the same add submenu as the context menu; the role is checked once, at
        ' construction.
        Me.AddFlagButton.PopupItem = addFlagPopupMenuTool
        Me.AddFlagButton.Enabled = ZenneRixUserPrincipal.Current.IsInRole(Core.ZenneRixData.AddElementEvent)

    End Sub

    Private Sub AssetManifestFlags_FlagsCleared(sender As Object, e As EventArgs)
        Me.lblNoAlerts.Visible = True
    End Sub

    Private Sub FlagGrid_BeforeRowsDeleted(sender As Object, e As Infragistics.Win.UltraWinGrid.BeforeRowsDeletedEventArgs) Handles FlagGrid.BeforeRowsDeleted
        ' The grid's own removal is cancelled so rows leave only through DeleteFlags, which
        ' confirms and deletes in the data layer first.
        e.Cancel = True
        Dim flagIds As New List(Of Integer)
        For Each row In e.Rows
            Dim flag As FlagRecord = row.ListObject
            flagIds.Add(flag.Id)
        Next
        Me.DeleteFlags(flagIds.ToArray)
    End Sub

    ''' <summary>
    ''' Returns True only when the user confirms; a Nothing or empty array returns False without
    ''' prompting. For three selected rows the prompt gets a count of 3 plus the singular and plural
    ''' nouns to choose from.
    ''' </summary>
    Private Function DeleteFlags(ParamArray flagIds() As Integer) As Boolean
        If flagIds Is Nothing OrElse flagIds.Length <= 0 Then
            Return False
        End If
        If Core.MessageBoxHelper.ShowDeleteMessage(Me, flagIds.Length, ResourceValuesContext.Instance.GetString("alert"), ResourceValuesContext.Instance.GetString("alerts")) Then
            For Each flagId In flagIds
                ' Each flag is deleted in the data layer before it is removed from the in-memory
                ' collection by id.
                Core.ZenneRixData.DeleteFlag(flagId)
                ElriNor.DataModels.AssetManifest.Current.Flags.Remove(flagId)
            Next
            Return True
        End If
        Return False
    End Function
    Private Sub FlagGrid_DoubleClickRow(sender As Object, e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs) Handles FlagGrid.DoubleClickRow

        Dim flag As FlagRecord = e.Row.ListObject
        IntraRuntimeHelper.ShowAlertDetailsDialog(Me, flag)
    End Sub
    Private Sub FlagGrid_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles FlagGrid.InitializeLayout
        With e.Layout.Bands(0)
            .Hidden = False
            .CardView = True
            .CardSettings.AutoFit = True
            .CardSettings.Style = Infragistics.Win.UltraWinGrid.CardStyle.StandardLabels
            ' Without AllowDelete the Delete key never raises BeforeRowsDeleted, so this mirrors
            ' the role gate on the add button.
            e.Layout.Override.AllowDelete = If(ZenneRixUserPrincipal.Current.IsInRole(Core.ZenneRixData.AddElementEvent), Infragistics.Win.DefaultableBoolean.True, Infragistics.Win.DefaultableBoolean.False)
            .Override.CardCaptionAppearance.Image = ZenneRixUiHelper.SelectImage(SharedResourceHelper.Flag_Light_HighContrast_Small, SharedResourceHelper.Flag_Dark_HighContrast_Small)
            Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn = Nothing
            Dim position As Integer = 0

            ' Col_Info is an unbound column; the Exists check stops a second InitializeLayout from
            ' adding it twice. It stays hidden but supplies the card caption.
            If Not .Columns.Exists("Col_Info") Then
                col = .Columns.Add("Col_Info")
                col.Header.Caption = ResourceValuesContext.Instance.GetString("info")
                col.Hidden = True
            End If

            ' Description is shown read-only and multiline as the first field on each card.
            col = .Columns("Description")
            col.Hidden = False
            col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
            col.CellMultiLine = Infragistics.Win.DefaultableBoolean.True
            col.Header.VisiblePosition = position
            position += 1

            ' The caption text for each card is written into Col_Info in InitializeRow.
            .CardSettings.CaptionField = "Col_Info"
        End With
    End Sub
    Private Sub FlagGrid_InitializeRow(sender As Object, e As InitializeRowEventArgs) Handles FlagGrid.InitializeRow
        Dim flag As FlagRecord = e.Row.ListObject
        ' The caption defaults to the RefId text; for a recipient flag it becomes the recipient's
        ' FullName when the lookup returns a row. A recipient flag with RefId 42 and no matching
        ' row shows "42".
        Dim info As String = flag.RefId.ToString()
        If flag.FlagType = FlagType.Recipient Then
            Dim recipient As DataRow = Core.ZenneRixData.GetRecipient(flag.RefId)
            ' The looked-up recipient row, or Nothing, is kept on the row's Tag.
            e.Row.Tag = recipient
            If Not recipient Is Nothing Then
                info = Convert.ToString(recipient("FullName"))
            End If
        End If
        e.Row.Cells("Col_Info").Value = info

        ' For a recipient flag with Id 7 the tooltip begins "Recipient Alert: 7"; asset flags use
        ' the profile's asset name instead.
        Dim toolTip As String = If(flag.FlagType = FlagType.Asset, Core.ZenneRixData.GetProfileSettings().SpeedConsole.AssetName, "Recipient") & " Alert: " & flag.Id.ToString()
        toolTip += Environment.NewLine & "Owner: " & flag.Owner & Environment.NewLine & "Description: " & flag.Description & Environment.NewLine & "(Double Click for more information"
        e.Row.ToolTipText = toolTip
    End Sub

    Private flagsGridContextMenu As Infragistics.Win.UltraWinToolbars.PopupMenuTool

    Private addFlagPopupMenuTool As Infragistics.Win.UltraWinToolbars.PopupMenuTool
    Private addRecipientFlagTool As Infragistics.Win.UltraWinToolbars.ButtonTool
    Private addAssetFlagTool As Infragistics.Win.UltraWinToolbars.ButtonTool
    Private editFlagTool As Infragistics.Win.UltraWinToolbars.ButtonTool
    Private deleteFlagTool As Infragistics.Win.UltraWinToolbars.ButtonTool

    Private Sub FlagContextMenu_ToolClick(sender As Object, e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles FlagsToolbarManager.ToolClick
        Select Case e.Tool.Key
            Case addAssetFlagTool.Key
                IntraRuntimeHelper.ShowAddAssetAlertDialog(Me)
            Case addRecipientFlagTool.Key
                IntraRuntimeHelper.ShowAddRecipientAlertDialog(Me)
            Case editFlagTool.Key
                ' Edit works on the active row; MouseUp disables this tool when there is none.
                Dim flagRecord As FlagRecord = Me.FlagGrid.ActiveRow.ListObject
                IntraRuntimeHelper.ShowEditAlertDialog(Me, flagRecord)
            Case deleteFlagTool.Key
                Dim flagIds As New List(Of Integer)
                ' Collects every selected row's id, the same way BeforeRowsDeleted does, so both
                ' routes share one confirmation.
                Dim selectedRowIter As RowEnumerator = Me.FlagGrid.Selected.Rows.GetEnumerator
                While selectedRowIter.MoveNext
                    Dim flag As FlagRecord = selectedRowIter.Current.ListObject
                    flagIds.Add(flag.Id)
                End While
                DeleteFlags(flagIds.ToArray)
        End Select
    End Sub

    Private Sub FlagControl_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Font = Core.GlobalLibrary.UserFont
    End Sub

    Private Sub FlagGrid_MouseUp(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles FlagGrid.MouseUp
        ' Users without the role get no context menu at all.
        If ZenneRixUserPrincipal.Current.IsInRole(Core.ZenneRixData.AddElementEvent) Then
            Dim grid As UltraGrid = sender

            If e.Button = Windows.Forms.MouseButtons.Right Then
                'Determine which row was right-clicked and activate it
                Dim row As UltraGridRow = UltraGridHelper.GetLastEnteredRow(grid)
                ' The row may be Nothing or a non-data row such as a group-by row; those leave the
                ' selection as it is.
                If Not row Is Nothing AndAlso row.IsDataRow Then
                    If row.Selected = False Then
                        'The row that the user right-clicked is not selected, so deselect all other rows and activate the right-clicked row
                        grid.Selected.Rows.Clear()
                        ' Refresh repaints the cleared selection before the right-clicked row is
                        ' selected.
                        grid.Refresh()
                    End If
                    ' Setting the active row points Edit at the clicked card; an already-selected
                    ' row keeps the wider selection, so Delete still covers every selected card.
                    grid.ActiveRow = row
                    row.Selected = True
                End If

                Dim selectedRowCount As Integer = grid.Selected.Rows.Count

                ' Enablement is recomputed on each right-click from the current selection and
                ' active row.
                Me.deleteFlagTool.SharedProps.Enabled = selectedRowCount > 0
                Me.deleteFlagTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("delete_alerts")
                Me.editFlagTool.SharedProps.Enabled = Not grid.ActiveRow Is Nothing

                ' Any menu still open is closed before the menu is shown again at the pointer,
                ' converted to screen coordinates.
                Me.flagsGridContextMenu.ClosePopup()
                Me.flagsGridContextMenu.ShowPopup(grid.PointToScreen(e.Location), grid)
            End If
        End If
    End Sub
End Class
