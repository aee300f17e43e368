' Builds the main form's two docked Infragistics toolbars: one row of screen-switch buttons, and
' one row of sort-mode and print tools with nested print, printer, reprint and manifest report
' menus. Each tool is first created as a root tool in IntraToolbarManager.Tools and only then
' placed on a toolbar or menu by its key. This lets one root tool, such as the reprint popup or
' the default-label title, appear in several menus with its own settings in each. Option sets
' group state buttons so that checking one unchecks the others in the same set. The theme, the
' user's roles, the configured screen names and the rows returned by ZenneRixData decide which
' images, items and captions appear.
#Region "Imports"

Imports System.ComponentModel
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars
Imports Elvetix.Contracts.Security
Imports Elvetix.Core.Win.UI
Imports Elvetix.Reports.Win.UI
Imports Intra.Resources.Core
Imports ElriNor.Core
Imports ElriNor.UI

#End Region

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region "Private Methods"

    ''' <summary>
    ''' Each block follows the same order: create a tool, set its shared caption and images,
    ''' register it with IntraToolbarManager, then place instances by key. Keys such as
    ''' "ReceiveButton" or "ManifestReportTool.7" are how toolbars, menus and option sets refer to
    ''' one tool, so renaming a key here means every lookup by that key must change too.
    ''' </summary>
    Private Sub InitToolBars()
        ' InitMainMenu runs before any toolbar in this method is created or placed.
        Call InitMainMenu()

        ' Several tools below set ToolTipText, such as the manifest report menu and the three
        ' label printer menus, and that text appears only because ShowToolTips is turned on here.
        IntraToolbarManager.ToolTipDisplayStyle = Infragistics.Win.UltraWinToolbars.ToolTipDisplayStyle.BalloonTip
        IntraToolbarManager.ShowToolTips = True
        IntraToolbarManager.ShowMenuShadows = DefaultableBoolean.False

        ' The screens toolbar sits in docked row 1 and the tools toolbar in row 2, both at column
        ' 0, so they stack as two rows. The Caption grab handle shows each toolbar's text.
        intraScreensToolbar = IntraToolbarManager.Toolbars.AddToolbar("IntraOtherOptions")
        intraScreensToolbar.DockedColumn = 0
        intraScreensToolbar.DockedRow = 1
        intraScreensToolbar.Text = "Intra Screens"
        intraScreensToolbar.Settings.GrabHandleStyle = Infragistics.Win.UltraWinToolbars.GrabHandleStyle.Caption

        ' OptionSets.Add returns the index of the new set, and the indexer turns that index into
        ' the OptionSet object. AllowAllUp is False here, so once a screen button is checked the
        ' user cannot uncheck it without checking another one, and one screen stays selected.
        Dim screenOptionSet As Infragistics.Win.UltraWinToolbars.OptionSet = IntraToolbarManager.OptionSets(IntraToolbarManager.OptionSets.Add(False, "ScreenButtonsOptions"))

        Dim clientSettings As Elvetix.Core.Configuration.Settings.ClientSettings = ZenneRixData.GetClientSettings

        ' A StateButtonTool keeps a checked state. Joined to screenOptionSet, it behaves like a
        ' radio button among the three screen buttons.
        receiveButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("ReceiveButton")
        receiveButtonTool.SharedProps.Caption = clientSettings.Receive.ScreenName
        receiveButtonTool.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways

        ' Every themed tool uses the same pattern. Under the new theme it gets separate normal,
        ' hot-tracked and pressed large images built from an icon key at size 20. Under the old
        ' theme only the normal large image is set, from a bundled bitmap.
        If ZenneRixUiHelper.UseNewTheme Then
            Dim chartLineIcon As Image = FontIcons.IconFontHelper.GetIcon(IconFont.FontAwesomeRegular, FontAwesomeRegularIcon.FaChartLine, appFontSize.FontSizeNormal)
            receiveButtonTool.SharedProps.AppearancesLarge.Appearance.Image = ThemeIconHelper.MainMenu_Icon("{far-clipboard-check}", 20)
            receiveButtonTool.SharedProps.AppearancesLarge.HotTrackAppearance.Image = ThemeIconHelper.MainMenu_HotTracked_Icon("{far-clipboard-check}", 20)
            receiveButtonTool.SharedProps.AppearancesLarge.PressedAppearance.Image = ThemeIconHelper.MainMenu_Pressed_Icon("{far-clipboard-check}", 20)
        Else
            receiveButtonTool.SharedProps.AppearancesLarge.Appearance.Image = SharedResourceHelper.ReceiveButton_Large
        End If
        receiveButtonTool.OptionSet = screenOptionSet

        sortButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("SortButton")
        sortButtonTool.SharedProps.Caption = clientSettings.Sort.ScreenName
        sortButtonTool.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
        sortButtonTool.OptionSet = screenOptionSet

        If ZenneRixUiHelper.UseNewTheme Then
            sortButtonTool.SharedProps.AppearancesLarge.Appearance.Image = ThemeIconHelper.MainMenu_Icon("{mao-assignment}", 20)
            sortButtonTool.SharedProps.AppearancesLarge.HotTrackAppearance.Image = ThemeIconHelper.MainMenu_HotTracked_Icon("{mao-assignment}", 20)
            sortButtonTool.SharedProps.AppearancesLarge.PressedAppearance.Image = ThemeIconHelper.MainMenu_Pressed_Icon("{mao-assignment}", 20)
        Else
            sortButtonTool.SharedProps.AppearancesLarge.Appearance.Image = SharedResourceHelper.SortButton_Large
        End If

        toDoButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("ToDoButton")
        toDoButtonTool.SharedProps.Caption = clientSettings.ToDo.ScreenName
        toDoButtonTool.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
        toDoButtonTool.OptionSet = screenOptionSet

        If ZenneRixUiHelper.UseNewTheme Then
            toDoButtonTool.SharedProps.AppearancesLarge.Appearance.Image = ThemeIconHelper.MainMenu_Icon("{fas-clipboard-list}", 20)
            toDoButtonTool.SharedProps.AppearancesLarge.HotTrackAppearance.Image = ThemeIconHelper.MainMenu_HotTracked_Icon("{fas-clipboard-list}", 20)
            toDoButtonTool.SharedProps.AppearancesLarge.PressedAppearance.Image = ThemeIconHelper.MainMenu_Pressed_Icon("{fas-clipboard-list}", 20)
        Else
            toDoButtonTool.SharedProps.AppearancesLarge.Appearance.Image = SharedResourceHelper.ToDoButton_Large
        End If

        '********************
        'Intra toolbar
        '********************

        IntraToolbarManager.Tools.AddRange( _
            New Infragistics.Win.UltraWinToolbars.ToolBase() _
                {receiveButtonTool, sortButtonTool, toDoButtonTool})

        ' Add tools to the toolbar.
        ' These will be listed in the customization dialog.
        intraScreensToolbar.Tools.AddTool(receiveButtonTool.Key)
        ' These keys resolve against the tools just registered by AddRange. AddTool by key only
        ' creates an instance of an existing root tool, so the AddRange call has to come first.
        intraScreensToolbar.Tools.AddTool(sortButtonTool.Key)
        intraScreensToolbar.Tools.AddTool(toDoButtonTool.Key)

        ' _selectedLayoutTool and searchButtonTool must already be registered with
        ' IntraToolbarManager when this line runs, because AddTool by key needs an existing root
        ' tool. IsFirstInGroup draws a separator before each of them, splitting the toolbar into
        ' screen, layout and search groups.
        intraScreensToolbar.Tools.AddTool(_selectedLayoutTool.Key).InstanceProps.IsFirstInGroup = True

        intraScreensToolbar.Tools.AddTool(searchButtonTool.Key).InstanceProps.IsFirstInGroup = True

        ' Set Intra toolbar properties.
        Dim intraToolsTB As Infragistics.Win.UltraWinToolbars.UltraToolbar = IntraToolbarManager.Toolbars.AddToolbar("IntraTools")
        ' Docked row 2 places this toolbar directly under the screens toolbar in row 1.
        intraToolsTB.DockedColumn = 0
        intraToolsTB.DockedRow = 2
        intraToolsTB.Settings.GrabHandleStyle = Infragistics.Win.UltraWinToolbars.GrabHandleStyle.Caption
        intraToolsTB.Text = "IntraTools"

        ' Create the tools.
        singleSortButton = New Infragistics.Win.UltraWinToolbars.StateButtonTool("SingleButton")
        ' Localised captions come from ResourceValuesContext by resource key. The same key gives
        ' the same text wherever it is used, as with print_label on all three print menus below.
        singleSortButton.SharedProps.Caption = ResourceValuesContext.Instance.GetString("single_sort")
        ' Single sort starts checked, which makes it the initial sort mode shown on the toolbar.
        singleSortButton.Checked = True

        ' Show captions for the tools when they are added to Custom Tools
        singleSortButton.SharedProps.Category = ResourceValuesContext.Instance.GetString("tools")

        singleSortButton.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways

        If ZenneRixUiHelper.UseNewTheme Then
            singleSortButton.SharedProps.AppearancesLarge.Appearance.Image = ThemeIconHelper.MainMenu_Icon("{mao-done}", 20)
            singleSortButton.SharedProps.AppearancesLarge.HotTrackAppearance.Image = ThemeIconHelper.MainMenu_HotTracked_Icon("{mao-done}", 20)
            singleSortButton.SharedProps.AppearancesLarge.PressedAppearance.Image = ThemeIconHelper.MainMenu_Pressed_Icon("{mao-done}", 20)
        Else
            singleSortButton.SharedProps.AppearancesLarge.Appearance.Image = SharedResourceHelper.SingleSortButton_Large
        End If

        ' Multi sort starts unchecked; only single sort is set as checked above.
        multiSortButton = New Infragistics.Win.UltraWinToolbars.StateButtonTool("MultiButton")
        multiSortButton.SharedProps.Caption = ResourceValuesContext.Instance.GetString("multi_sort")
        multiSortButton.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways

        ' Show captions for the tools when they are added to Custom Tools
        multiSortButton.SharedProps.Category = ResourceValuesContext.Instance.GetString("tools")

        If ZenneRixUiHelper.UseNewTheme Then
            multiSortButton.SharedProps.AppearancesLarge.Appearance.Image = ThemeIconHelper.MainMenu_Icon("{mao-done-all}", 20)
            multiSortButton.SharedProps.AppearancesLarge.HotTrackAppearance.Image = ThemeIconHelper.MainMenu_HotTracked_Icon("{mao-done-all}", 20)
            multiSortButton.SharedProps.AppearancesLarge.PressedAppearance.Image = ThemeIconHelper.MainMenu_Pressed_Icon("{mao-done-all}", 20)
        Else
            multiSortButton.SharedProps.AppearancesLarge.Appearance.Image = SharedResourceHelper.MultiSortButton_Large
        End If

        printReceiveMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PrintReceiveEnabled")
        printReceiveMenuTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("print_label")
        printReceiveMenuTool.CustomizedDisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
        ' SegmentedStateButton splits the tool into a toggling button part and a separate
        ' drop-down arrow that opens the menu. The print menu therefore carries its own checked
        ' state alongside its list of items.
        printReceiveMenuTool.DropDownArrowStyle = Infragistics.Win.UltraWinToolbars.DropDownArrowStyle.SegmentedStateButton

        If ZenneRixUiHelper.UseNewTheme Then
            printReceiveMenuTool.SharedProps.AppearancesLarge.Appearance.Image = ThemeIconHelper.MainMenu_Icon("{fas-print}", 20)
            printReceiveMenuTool.SharedProps.AppearancesLarge.HotTrackAppearance.Image = ThemeIconHelper.MainMenu_HotTracked_Icon("{fas-print}", 20)
            printReceiveMenuTool.SharedProps.AppearancesLarge.PressedAppearance.Image = ThemeIconHelper.MainMenu_Pressed_Icon("{fas-print}", 20)
        Else
            printReceiveMenuTool.SharedProps.AppearancesLarge.Appearance.Image = SharedResourceHelper.ReceiveLabel_Large
        End If

        ' The key comes from the TOOL_MANIFEST_REPORT constant rather than a literal. The tooltip
        ' text tells the user that the toggle ties report generation to manifest submission.
        generateManifestReportMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool(TOOL_MANIFEST_REPORT)
        generateManifestReportMenuTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("manifest_report")
        generateManifestReportMenuTool.SharedProps.ToolTipText = "Generate manifest report after submitting manifest"
        generateManifestReportMenuTool.CustomizedDisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
        generateManifestReportMenuTool.DropDownArrowStyle = Infragistics.Win.UltraWinToolbars.DropDownArrowStyle.SegmentedStateButton

        If ZenneRixUiHelper.UseNewTheme Then
            generateManifestReportMenuTool.SharedProps.AppearancesLarge.Appearance.Image = ThemeIconHelper.MainMenu_Icon("{fas-file-lines}", 20)
            generateManifestReportMenuTool.SharedProps.AppearancesLarge.HotTrackAppearance.Image = ThemeIconHelper.MainMenu_HotTracked_Icon("{fas-file-lines}", 20)
            generateManifestReportMenuTool.SharedProps.AppearancesLarge.PressedAppearance.Image = ThemeIconHelper.MainMenu_Pressed_Icon("{fas-file-lines}", 20)
        Else
            generateManifestReportMenuTool.SharedProps.AppearancesLarge.Appearance.Image = SharedResourceHelper.ManifestReport_32x32
        End If

        printSortMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PrintSortEnabled")
        printSortMenuTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("print_label")
        printSortMenuTool.CustomizedDisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
        printSortMenuTool.DropDownArrowStyle = Infragistics.Win.UltraWinToolbars.DropDownArrowStyle.SegmentedStateButton

        If ZenneRixUiHelper.UseNewTheme Then
            printSortMenuTool.SharedProps.AppearancesLarge.Appearance.Image = ThemeIconHelper.MainMenu_Icon("{fas-print}", 20)
            printSortMenuTool.SharedProps.AppearancesLarge.HotTrackAppearance.Image = ThemeIconHelper.MainMenu_HotTracked_Icon("{fas-print}", 20)
            printSortMenuTool.SharedProps.AppearancesLarge.PressedAppearance.Image = ThemeIconHelper.MainMenu_Pressed_Icon("{fas-print}", 20)
        Else
            printSortMenuTool.SharedProps.AppearancesLarge.Appearance.Image = SharedResourceHelper.SortLabel_Large
        End If

        printToDoMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PrintToDoEnabled")
        printToDoMenuTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("print_label")
        printToDoMenuTool.CustomizedDisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways

        printToDoMenuTool.DropDownArrowStyle = Infragistics.Win.UltraWinToolbars.DropDownArrowStyle.SegmentedStateButton

        If ZenneRixUiHelper.UseNewTheme Then
            printToDoMenuTool.SharedProps.AppearancesLarge.Appearance.Image = ThemeIconHelper.MainMenu_Icon("{fas-print}", 20)
            printToDoMenuTool.SharedProps.AppearancesLarge.HotTrackAppearance.Image = ThemeIconHelper.MainMenu_HotTracked_Icon("{fas-print}", 20)
            printToDoMenuTool.SharedProps.AppearancesLarge.PressedAppearance.Image = ThemeIconHelper.MainMenu_Pressed_Icon("{fas-print}", 20)
        Else
            printToDoMenuTool.SharedProps.AppearancesLarge.Appearance.Image = SharedResourceHelper.SortLabel_Large
        End If

        ' A ButtonTool has no checked state; it is a plain command item, placed later in the
        ' Receive print menu.
        editReceiveLabel = New Infragistics.Win.UltraWinToolbars.ButtonTool("EditReceiveLabel")

        editReceiveLabel.SharedProps.Caption = ResourceValuesContext.Instance.GetString("edit_label")

        If ZenneRixUiHelper.UseNewTheme Then
            ' Under the new theme the edit-label tools take ready-made images from
            ' ThemeResourcesV7 instead of icon keys. The red image is used for the normal state
            ' and the light image for hot-tracked and pressed.
            editReceiveLabel.SharedProps.AppearancesLarge.Appearance.Image = ThemeResourcesV7.MainMenuIcons.LabelDesigner_Red
            editReceiveLabel.SharedProps.AppearancesLarge.HotTrackAppearance.Image = ThemeResourcesV7.MainMenuIcons.LabelDesigner_Light
            editReceiveLabel.SharedProps.AppearancesLarge.PressedAppearance.Image = ThemeResourcesV7.MainMenuIcons.LabelDesigner_Light
        Else

            editReceiveLabel.SharedProps.AppearancesLarge.Appearance.Image = SharedResourceHelper.ZenneRixLabelDesignerButton_Large
        End If

        ' Visibility is set on SharedProps, so it applies to every instance of this tool. Users
        ' without the DesignDataCaptureLabels role never see the item, even after it is added to a
        ' menu below. The role is checked only once, when the tools are built.
        editReceiveLabel.SharedProps.Visible = ZenneRixUserPrincipal.Current.IsInRole(ZenneRixAccessFunctions.DesignDataCaptureLabels)

        editSortLabel = New Infragistics.Win.UltraWinToolbars.ButtonTool("EditSortLabel")
        editSortLabel.SharedProps.Caption = ResourceValuesContext.Instance.GetString("edit_label")
        If ZenneRixUiHelper.UseNewTheme Then
            editSortLabel.SharedProps.AppearancesLarge.Appearance.Image = ThemeResourcesV7.MainMenuIcons.LabelDesigner_Red
            editSortLabel.SharedProps.AppearancesLarge.HotTrackAppearance.Image = ThemeResourcesV7.MainMenuIcons.LabelDesigner_Light
            editSortLabel.SharedProps.AppearancesLarge.PressedAppearance.Image = ThemeResourcesV7.MainMenuIcons.LabelDesigner_Light
        Else
            editSortLabel.SharedProps.AppearancesLarge.Appearance.Image = SharedResourceHelper.ZenneRixLabelDesignerButton_Large
        End If
        editSortLabel.SharedProps.Visible = ZenneRixUserPrincipal.Current.IsInRole(ZenneRixAccessFunctions.DesignDataCaptureLabels)

        editToDoLabel = New Infragistics.Win.UltraWinToolbars.ButtonTool("EditToDoLabel")
        editToDoLabel.SharedProps.Caption = ResourceValuesContext.Instance.GetString("edit_label")
        If ZenneRixUiHelper.UseNewTheme Then
            editToDoLabel.SharedProps.AppearancesLarge.Appearance.Image = ThemeResourcesV7.MainMenuIcons.LabelDesigner_Red
            editToDoLabel.SharedProps.AppearancesLarge.HotTrackAppearance.Image = ThemeResourcesV7.MainMenuIcons.LabelDesigner_Light
            editToDoLabel.SharedProps.AppearancesLarge.PressedAppearance.Image = ThemeResourcesV7.MainMenuIcons.LabelDesigner_Light
        Else

            editToDoLabel.SharedProps.AppearancesLarge.Appearance.Image = SharedResourceHelper.ZenneRixLabelDesignerButton_Large
        End If

        editToDoLabel.SharedProps.Visible = ZenneRixUserPrincipal.Current.IsInRole(ZenneRixAccessFunctions.DesignDataCaptureLabels)

        ' The three printer menus have no items when they are created, and this method adds none
        ' to them. Their caption and tooltip text are the same for all three screens.
        receiveLabelPrinters = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("ReceiveLabelPrinters")
        receiveLabelPrinters.SharedProps.Caption = ResourceValuesContext.Instance.GetString("label_printer")
        receiveLabelPrinters.SharedProps.ToolTipText = "Select the printer that will be used to print labels"
        ' The small image is set regardless of theme; only the large images depend on UseNewTheme.
        receiveLabelPrinters.SharedProps.AppearancesSmall.Appearance.Image = SharedResourceHelper.LabelPrinter_Dark_Small

        If ZenneRixUiHelper.UseNewTheme Then
            receiveLabelPrinters.SharedProps.AppearancesLarge.Appearance.Image = ThemeResourcesV7.MainMenuIcons.Printer_Dark
            receiveLabelPrinters.SharedProps.AppearancesLarge.HotTrackAppearance.Image = ThemeResourcesV7.MainMenuIcons.Printer_Light
            receiveLabelPrinters.SharedProps.AppearancesLarge.PressedAppearance.Image = ThemeResourcesV7.MainMenuIcons.Printer_Light
        Else

            receiveLabelPrinters.SharedProps.AppearancesLarge.Appearance.Image = SharedResourceHelper.LabelPrinter_Dark_Large
        End If

        sortLabelPrinters = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("SortLabelPrinters")
        sortLabelPrinters.SharedProps.Caption = ResourceValuesContext.Instance.GetString("label_printer")
        sortLabelPrinters.SharedProps.ToolTipText = "Select the printer that will be used to print labels"
        sortLabelPrinters.SharedProps.AppearancesSmall.Appearance.Image = SharedResourceHelper.LabelPrinter_Dark_Small

        If ZenneRixUiHelper.UseNewTheme Then
            sortLabelPrinters.SharedProps.AppearancesLarge.Appearance.Image = ThemeResourcesV7.MainMenuIcons.Printer_Dark
            sortLabelPrinters.SharedProps.AppearancesLarge.HotTrackAppearance.Image = ThemeResourcesV7.MainMenuIcons.Printer_Light
            sortLabelPrinters.SharedProps.AppearancesLarge.PressedAppearance.Image = ThemeResourcesV7.MainMenuIcons.Printer_Dark
        Else

            sortLabelPrinters.SharedProps.AppearancesLarge.Appearance.Image = SharedResourceHelper.LabelPrinter_Dark_Large
        End If


        toDoLabelPrinters = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("ToDoLabelPrinters")
        toDoLabelPrinters.SharedProps.Caption = ResourceValuesContext.Instance.GetString("label_printer")
        toDoLabelPrinters.SharedProps.ToolTipText = "Select the printer that will be used to print labels"
        If ZenneRixUiHelper.UseNewTheme Then
            toDoLabelPrinters.SharedProps.AppearancesLarge.Appearance.Image = ThemeResourcesV7.MainMenuIcons.Printer_Dark
            toDoLabelPrinters.SharedProps.AppearancesLarge.HotTrackAppearance.Image = ThemeResourcesV7.MainMenuIcons.Printer_Light
            toDoLabelPrinters.SharedProps.AppearancesLarge.PressedAppearance.Image = ThemeResourcesV7.MainMenuIcons.Printer_Light
        Else

            toDoLabelPrinters.SharedProps.AppearancesLarge.Appearance.Image = SharedResourceHelper.LabelPrinter_Dark_Large
        End If

        toDoLabelPrinters.SharedProps.AppearancesSmall.Appearance.Image = SharedResourceHelper.LabelPrinter_Dark_Small

        ' One reprint popup is shared by all three print menus. Its two items are added to it
        ' once, and the popup itself is then placed in each print menu, so changing its items
        ' changes all three. The Segmented style separates the button part from the arrow without
        ' adding a checked state.
        _printPreviousLabelsPopupMenu = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PrintPreviousReceiveManifestPopup")
        _printPreviousLabelsPopupMenu.SharedProps.Caption = ResourceValuesContext.Instance.GetString("reprint_labels") & "..."
        _printPreviousLabelsPopupMenu.DropDownArrowStyle = Infragistics.Win.UltraWinToolbars.DropDownArrowStyle.Segmented

        _printPreviousManifestTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PrintPreviousReceiveManifest")
        ' The Ctrl+P shortcut appears only as caption text; no key binding is set in this method.
        _printPreviousManifestTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("print_previous_manifest") & " (Ctrl+P)"

        _printLastLabelTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PrintLastReceiveLabel")
        ' The caption follows the profile's asset name: an AssetName of Parcel gives "Print Last
        ' Parcel". The name is read from the profile settings at the moment this line runs.
        _printLastLabelTool.SharedProps.Caption = "Print Last " & ZenneRixData.GetProfileSettings.SpeedConsole.AssetName

        ' A LabelTool is a non-clickable heading. This single root tool is later shown in all
        ' three print menus, with a different instance caption in each.
        Dim titleLabelTool As New LabelTool("PrinterLabelsLabel")
        titleLabelTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("default_labels")
        ' Theme styling is applied before the tool is registered with the manager in the AddRange
        ' below.
        ZenneRixUiHelper.ApplyControlTheme(titleLabelTool)


        ' Add the tools to the tool manager.
        IntraToolbarManager.Tools.AddRange( _
            New Infragistics.Win.UltraWinToolbars.ToolBase() _
                {singleSortButton, multiSortButton, printReceiveMenuTool, _
                generateManifestReportMenuTool, printSortMenuTool, printToDoMenuTool, _
            editReceiveLabel, editSortLabel, editToDoLabel, receiveLabelPrinters, _
            sortLabelPrinters, toDoLabelPrinters, titleLabelTool, _
            _printPreviousLabelsPopupMenu, _printPreviousManifestTool, _printLastLabelTool})

        ' These AddTool calls work only because both tools were registered in the AddRange just
        ' above.
        _printPreviousLabelsPopupMenu.Tools.AddTool(_printPreviousManifestTool.Key)
        _printPreviousLabelsPopupMenu.Tools.AddTool(_printLastLabelTool.Key)

        intraToolsTB.Tools.AddTool(singleSortButton.Key)
        intraToolsTB.Tools.AddTool(multiSortButton.Key)
        ' IsFirstInGroup adds a separator before each print menu, keeping the two sort buttons
        ' apart from the print tools and the print menus apart from one another.
        intraToolsTB.Tools.AddTool(printReceiveMenuTool.Key).InstanceProps.IsFirstInGroup = True
        intraToolsTB.Tools.AddTool(printSortMenuTool.Key).InstanceProps.IsFirstInGroup = True
        intraToolsTB.Tools.AddTool(printToDoMenuTool.Key).InstanceProps.IsFirstInGroup = True
        intraToolsTB.Tools.AddTool(generateManifestReportMenuTool.Key)


        ' Create the tool settings instances.
        Dim receiveOptionSet As Infragistics.Win.UltraWinToolbars.OptionSet = IntraToolbarManager.OptionSets(IntraToolbarManager.OptionSets.Add(True, "Label.Receive.Options"))
        Dim sortOptionSet As Infragistics.Win.UltraWinToolbars.OptionSet = IntraToolbarManager.OptionSets(IntraToolbarManager.OptionSets.Add(True, "Label.Sort.Options"))
        Dim todoOptionSet As Infragistics.Win.UltraWinToolbars.OptionSet = IntraToolbarManager.OptionSets(IntraToolbarManager.OptionSets.Add(True, "Label.ToDo.Options"))
        ' AllowAllUp is True for the manifest report set. Unlike the screen buttons, the user can
        ' uncheck the selected report and leave none checked.
        Dim manifestReportOptionSet As Infragistics.Win.UltraWinToolbars.OptionSet = IntraToolbarManager.OptionSets(IntraToolbarManager.OptionSets.Add(True, "ManifestReport.Receive.Options"))


        ' Adding the same popup key to three menus creates three instances of one root tool. The
        ' reprint submenu is the first item in each print menu.
        printReceiveMenuTool.Tools.AddTool(_printPreviousLabelsPopupMenu.Key)
        printSortMenuTool.Tools.AddTool(_printPreviousLabelsPopupMenu.Key)
        printToDoMenuTool.Tools.AddTool(_printPreviousLabelsPopupMenu.Key)


        ' Counts reports as they are added, so that only the first report tool gets a separator.
        ' It stays 0 when the role check or the report list means the loop never runs.
        Dim manifestReportCount As Integer = 0

        ' The printer menu starts a new group in each print menu, below the reprint submenu.
        printReceiveMenuTool.Tools.AddTool(receiveLabelPrinters.Key).InstanceProps.IsFirstInGroup = True
        printSortMenuTool.Tools.AddTool(sortLabelPrinters.Key).InstanceProps.IsFirstInGroup = True
        printToDoMenuTool.Tools.AddTool(toDoLabelPrinters.Key).InstanceProps.IsFirstInGroup = True


        ' Edit-label items are placed only when at least one label name row exists. They still
        ' depend on the role-based visibility set earlier, so both conditions must hold for the
        ' user to see them.
        If ZenneRixData.GetLabelNames.Rows.Count > 0 Then
            printReceiveMenuTool.Tools.AddTool(editReceiveLabel.Key)
            printSortMenuTool.Tools.AddTool(editSortLabel.Key)
            printToDoMenuTool.Tools.AddTool(editToDoLabel.Key)

        End If

        If ZenneRixData.GetLabelNames.Rows.Count > 0 Then

            printReceiveMenuTool.Tools.AddTool(titleLabelTool.Key).InstanceProps.Caption = ResourceValuesContext.Instance.GetString("default_receive_label")
            printSortMenuTool.Tools.AddTool(titleLabelTool.Key).InstanceProps.Caption = ResourceValuesContext.Instance.GetString("default_sort_label")
            printToDoMenuTool.Tools.AddTool(titleLabelTool.Key).InstanceProps.Caption = ResourceValuesContext.Instance.GetString("default_todo_label")
        End If



        ' Called once the fixed items (reprint popup, printer menu, edit label and title) are in
        ' place in each print menu.
        RefreshPrintLabelsTools()


        ' The whole manifest report submenu, both the export format picker and the report list, is
        ' built only for users with DesignReportandSaveManifest. For other users the manifest
        ' report menu gets no items from this method.
        If ZenneRixUserPrincipal.Current.IsInRole(ZenneRixAccessFunctions.DesignReportandSaveManifest) Then
            ' Add tools to allow user to select the export format to use when generating a manifest report
            Dim exportFormatOptionSet As Infragistics.Win.UltraWinToolbars.OptionSet = IntraToolbarManager.OptionSets(IntraToolbarManager.OptionSets.Add(True, "ManifestReportExportFormat.Options"))
            ' The export format menu is registered with the manager before it is filled. Each of
            ' its items is likewise registered before being added to it by key.
            Dim exportFormatMenu As New Infragistics.Win.UltraWinToolbars.PopupMenuTool(TOOL_MANIFEST_REPORT_EXPORT_FORMAT)
            exportFormatMenu.SharedProps.Caption = ResourceValuesContext.Instance.GetString("export_format")
            IntraToolbarManager.Tools.Add(exportFormatMenu)
            ' Creates one state button for each format returned by GetAllExportFormats, all in
            ' exportFormatOptionSet. Checking one format unchecks the others, but no format has to
            ' stay checked.
            For Each exportFormat As Elvetix.Contracts.Data.Reports.ReportExportFormatType In ReportExportFormatDialog.GetAllExportFormats
                Dim exportFormatCaption As String = ReportExportFormatDialog.GetExportFormatName(exportFormat)
                Dim exportFormatImage As Image = ReportExportFormatDialog.GetExportFormatImage(exportFormat, True)
                ' The key embeds the enum member name, so each format gets a distinct key. The
                ' enum value itself is stored in SharedProps.Tag, where it can be read back from a
                ' checked tool.
                Dim exportFormatTool As New Infragistics.Win.UltraWinToolbars.StateButtonTool("ManifestReportExportFormatTool." & exportFormat.ToString)
                exportFormatTool.OptionSet = exportFormatOptionSet
                exportFormatTool.SharedProps.Tag = exportFormat
                exportFormatTool.SharedProps.Caption = exportFormatCaption
                exportFormatTool.SharedProps.AppearancesLarge.Appearance.Image = exportFormatImage
                IntraToolbarManager.Tools.Add(exportFormatTool)
                exportFormatMenu.Tools.AddTool(exportFormatTool.Key)
            Next
            ' This is added before the reports list, so the export format submenu becomes the
            ' first item in the manifest report menu.
            generateManifestReportMenuTool.Tools.AddTool(exportFormatMenu.Key)

            ' Add tools to allow user to select the manifest report to use when generating a manifest report
            Dim dtManifestReportNames As List(Of DataRow) = ZenneRixData.GetManifestReportNames
            ' A Nothing result and an empty list both skip the reports heading and the default
            ' entry. In either case the export format submenu is the only item.
            If dtManifestReportNames IsNot Nothing Then
                If dtManifestReportNames.Count > 0 Then
                    ' A fresh GUID as the key cannot clash with the fixed keys or the report keys
                    ' in the same manager.
                    Dim reportsLabel As New Infragistics.Win.UltraWinToolbars.LabelTool(Guid.NewGuid.ToString)
                    reportsLabel.SharedProps.Caption = ResourceValuesContext.Instance.GetString("reports")
                    IntraToolbarManager.Tools.Add(reportsLabel)
                    generateManifestReportMenuTool.Tools.AddTool(reportsLabel.Key)

                    ' Add an option to use the default manifest report.
                    Dim reportDefaultTool As New Infragistics.Win.UltraWinToolbars.StateButtonTool("ManifestReportTool.Default")
                    ' The default entry has the key ManifestReportTool.Default and a Nothing tag.
                    ' This sets it apart from the report entries, whose tags hold integer IDs.
                    reportDefaultTool.SharedProps.Caption = "<" & ResourceValuesContext.Instance.GetString("default") & ">"
                    reportDefaultTool.SharedProps.ToolTipText = ResourceValuesContext.Instance.GetString("default_manifest_report")
                    reportDefaultTool.Tag = Nothing
                    reportDefaultTool.OptionSet = manifestReportOptionSet
                    IntraToolbarManager.Tools.Add(reportDefaultTool)
                    generateManifestReportMenuTool.Tools.AddTool(reportDefaultTool.Key)

                    ' Add an option for each available manifest report.
                    For Each dtManifestReport As DataRow In dtManifestReportNames
                        manifestReportCount += 1
                        ' Convert.ToString turns a DBNull name or description into an empty
                        ' caption or tooltip. Convert.ToInt32, however, throws
                        ' InvalidCastException on a DBNull ID, which stops the menu build with an
                        ' exception.
                        Dim reportName As String = Convert.ToString(dtManifestReport("ReportName"))
                        Dim reportDescription As String = Convert.ToString(dtManifestReport("ReportDescription"))
                        Dim reportId As Integer = Convert.ToInt32(dtManifestReport("ID"))
                        ' An ID of 7 gives the key "ManifestReportTool.7". Two rows with the same
                        ' ID would produce the same key, so IDs must be unique for each report
                        ' tool to register.
                        Dim manifestReportTool As New Infragistics.Win.UltraWinToolbars.StateButtonTool("ManifestReportTool." & reportId.ToString)
                        manifestReportTool.SharedProps.Caption = reportName
                        manifestReportTool.SharedProps.ToolTipText = reportDescription
                        manifestReportTool.SharedProps.Tag = reportId
                        manifestReportTool.OptionSet = manifestReportOptionSet
                        IntraToolbarManager.Tools.Add(manifestReportTool)
                        ' AddTool returns the menu instance, so the separator set below applies
                        ' only to this menu's copy and not to the shared tool.
                        Dim toolBase As Infragistics.Win.UltraWinToolbars.ToolBase = generateManifestReportMenuTool.Tools.AddTool(manifestReportTool.Key)
                        ' For rows A, B and C, the counter reaches 1 on A, which gets a separator
                        ' after the default entry. B and C, at 2 and 3, follow without one.
                        If manifestReportCount = 1 Then
                            toolBase.InstanceProps.IsFirstInGroup = True
                        End If

                    Next
                End If
            End If

        End If

        ' screenDesignerTool must already be registered with the manager when this line runs. Its
        ' instance is then looked up by key and hidden through InstanceProps, which hides only
        ' this placement on the screens toolbar; the shared tool is unaffected.
        intraScreensToolbar.Tools.AddTool(screenDesignerTool.Key)
        intraScreensToolbar.Tools(screenDesignerTool.Key).InstanceProps.Visible = DefaultableBoolean.False
    End Sub

#End Region


End Class
