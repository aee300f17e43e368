' Builds the form's main menu bar on IntraToolbarManager with File, Options, Command, Tools,
' Window, Layouts and Help drop-downs. Each item goes through the same steps: create a tool under
' a string key, set its localized caption, category and images, register it in the manager's root
' Tools collection, then add it by key into its popup menu. At the end the popup menus themselves
' are added by key onto the bar. Tools held in form fields (the menus, Log Off, Full Screen,
' Search, Print Recipients, the layout tools and two window toggles) are shared with the rest of
' the partial class; the others can later be found only by key. ZenneRixUiHelper.UseNewTheme
' chooses between icon-helper or ThemeResourcesV7 images and the older SharedResourceHelper
' bitmaps.
Imports System.Deployment.Application
Imports Infragistics.Win.UltraWinToolbars
Imports Intra
Imports Elvetix.Core.Win.UI
Imports Elvetix.Contracts
Imports Elvetix.Contracts.Security
Imports Elvetix.Contracts.Printing
Imports Elvetix.Desktop
Imports Elvetix.Desktop.IO
Imports ElriNor.Core
Imports Intra.DesktopClient.Resources
Imports Intra.PoApi
Imports Intra.Resources.Core
Imports Elvetix.Reports.Win.UI
Imports TalriTia.Core
Imports System.Management
Imports System.Text
Imports ElriNor.UI
Imports ElriNor.DataModels

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Initializes the menu bar.
    ''' </summary>
    Private Sub InitMainMenu()
        'Notes: Set HIDDEN = true for not visible
        'Set IsCustomizable=false, IsSharedMenuTool=false to prevent items from being added
        'set DisplayStyle=Disabled to gray out
        'The 'Options' Tool (Profile menu) Category will become the main menu item category (File, About, etc...)
        'set the 'Moveable' property to false to prevent users from moving it
        'If a tool isn't being displayed, try setting Enabled or Visible to true
        'To make tool different colors (like the Preference menu item), set the tool's CustomizedDisplayStype=4, then select ToolPropsBase->AppearancesLarge->Appearance->ForeColor.

        mainMenuBar = IntraToolbarManager.Toolbars.AddToolbar("IntraMenuBar")
        ' Docking at column 0, row 0 puts the menu bar in the first docking slot of the manager.
        With mainMenuBar
            .DockedColumn = 0
            .DockedRow = 0
            'This prevents the menubar from gaining focus when the user presses Alt.
            .IsMainMenuBar = True
            ' ToolSpacing is reached through a cast of Settings to ToolbarSettingsBase, and it
            ' sets the gap between tools on this bar to 2.
            CType(.Settings, ToolbarSettingsBase).ToolSpacing = 2
        End With

        ' Both are plain locals, so after this method returns these two tools can be reached only
        ' through IntraToolbarManager.Tools by their key strings.
        Dim preferencesButtonTool As ButtonTool
        Dim ExitMenuItem As ButtonTool


        '***********************************************************
        '****** FILE MENU*****
        '***********************************************************
        fileMenu = New PopupMenuTool("FileMenu")
        ' The leading "&" marks the first character of the localized text as the Alt access key.
        ' For example, a resource value of "File" shows with F as the mnemonic.
        fileMenu.SharedProps.Caption = "&" & ResourceValuesContext.Instance.GetString("file")
        ' "IntraMainMenu" is a fixed string rather than a resource, so this category stays the
        ' same in every language, unlike the localized categories given to most items.
        fileMenu.SharedProps.Category = "IntraMainMenu"

        ' logOffTool is a form field, unlike ExitMenuItem, so other parts of MainForm can reach
        ' this tool directly instead of looking it up by key.
        logOffTool = New ButtonTool("LogOff")
        logOffTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("logoff")
        logOffTool.SharedProps.Category = ResourceValuesContext.Instance.GetString("file")
        ' Under the new theme, the normal, hot-tracked and pressed states each get their own image
        ' built from the same icon name. The old-theme branch sets only the normal image and
        ' leaves the other two states unset. Most later tools repeat this pattern.
        If ZenneRixUiHelper.UseNewTheme Then
            logOffTool.SharedProps.AppearancesLarge.Appearance.Image = UI.ThemeIconHelper.MainMenuDropDown_Icon("{fas-sign-out}", 0)
            logOffTool.SharedProps.AppearancesLarge.HotTrackAppearance.Image = UI.ThemeIconHelper.MainMenuDropDown_HotTracked_Icon("{fas-sign-out}", 0)
            logOffTool.SharedProps.AppearancesLarge.PressedAppearance.Image = UI.ThemeIconHelper.MainMenuDropDown_Pressed_Icon("{fas-sign-out}", 0)
        Else
            logOffTool.SharedProps.AppearancesLarge.Appearance.Image = SharedResourceHelper.LogOffButton_Large
        End If

        ' Exit is created as its own ButtonTool, and its key "ExitMenuItem" is the handle the
        ' manager uses for it.
        ExitMenuItem = New ButtonTool("ExitMenuItem")
        With ExitMenuItem.SharedProps
            .Caption = ResourceValuesContext.Instance.GetString("exit")
            .Category = ResourceValuesContext.Instance.GetString("file")
            ' Alt+F4 is attached as a real keyboard shortcut. The "(F4)", "(F5)", "(F11)" and
            ' "(Ctrl-A)" hints on later items are only caption text.
            .Shortcut = Shortcut.AltF4
        End With
        If ZenneRixUiHelper.UseNewTheme Then
            ExitMenuItem.SharedProps.AppearancesLarge.Appearance.Image = UI.ThemeIconHelper.MainMenuDropDown_Icon("{fas-window-close}", 0)
            ExitMenuItem.SharedProps.AppearancesLarge.HotTrackAppearance.Image = UI.ThemeIconHelper.MainMenuDropDown_HotTracked_Icon("{fas-window-close}", 0)
            ExitMenuItem.SharedProps.AppearancesLarge.PressedAppearance.Image = UI.ThemeIconHelper.MainMenuDropDown_Pressed_Icon("{fas-window-close}", 0)
        Else
            ExitMenuItem.SharedProps.AppearancesLarge.Appearance.Image = SharedResourceHelper.ExitButton_Large
        End If

        ' A tool must already be in the manager's root Tools collection before a popup menu can
        ' add it by key. Moving the AddTool calls above this line would make them look up keys
        ' that do not exist yet.
        IntraToolbarManager.Tools.AddRange(New ToolBase() {fileMenu, logOffTool, ExitMenuItem})
        fileMenu.Tools.AddTool(logOffTool.Key)
        ' AddTool returns the new instance inside File, so IsFirstInGroup draws a separator above
        ' Exit only in this menu and leaves the shared tool untouched. The File menu reads Log
        ' Off, separator, Exit.
        fileMenu.Tools.AddTool(ExitMenuItem.Key).InstanceProps.IsFirstInGroup = True

        '***********************************************************
        '****** OPTIONS MENU*****
        '***********************************************************
        optionsMenu = New PopupMenuTool("OptionsMenu")
        optionsMenu.SharedProps.Caption = "&" & ResourceValuesContext.Instance.GetString("options")
        optionsMenu.SharedProps.Category = "IntraMainMenu"
        ' SelectImage picks one of the two bitmaps it is given, the regular one or the
        ' HighContrast variant; the choice is made inside ZenneRixUiHelper.
        optionsMenu.SharedProps.AppearancesLarge.Appearance.Image = ZenneRixUiHelper.SelectImage(SharedResourceHelper.ItemVariable_Dark_20x20, SharedResourceHelper.ItemVariable_Dark_HighContrast_20x20)

        '*****PREFERENCES****
        preferencesButtonTool = New ButtonTool("IntraPreferencesMenuItem")
        preferencesButtonTool.InstanceProps.IsFirstInGroup = True
        ' The "(F4)" text is part of the caption only. This method assigns no Shortcut to the
        ' Preferences tool, unlike Exit and Search.
        preferencesButtonTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("preferences") & "...     (F4)"
        preferencesButtonTool.SharedPropsInternal.Category = ResourceValuesContext.Instance.GetString("options")
        ' The role check runs once, while the menu is built, and its result is stored in Enabled.
        ' A user without AccessPreferences sees the item greyed out rather than removed.
        preferencesButtonTool.SharedProps.Enabled = ZenneRixUserPrincipal.Current.IsInRole(ZenneRixAccessFunctions.AccessPreferences)

        If ZenneRixUiHelper.UseNewTheme Then
            preferencesButtonTool.SharedProps.AppearancesLarge.Appearance.Image = UI.ThemeIconHelper.MainMenuDropDown_Icon("{fas-wrench}", 0)
            preferencesButtonTool.SharedProps.AppearancesLarge.HotTrackAppearance.Image = UI.ThemeIconHelper.MainMenuDropDown_HotTracked_Icon("{fas-wrench}", 0)
            preferencesButtonTool.SharedProps.AppearancesLarge.PressedAppearance.Image = UI.ThemeIconHelper.MainMenuDropDown_Pressed_Icon("{fas-wrench}", 0)
        Else
            preferencesButtonTool.SharedProps.AppearancesLarge.Appearance.Image = SharedResourceHelper.PreferencesButton_Large
        End If

        ' A StateButtonTool keeps a checked state, so this item can show whether full-screen mode
        ' is on. It has no Category, and under the old theme it gets no image at all.
        toggleFullScreenModeTool = New StateButtonTool("ToggleFullScreenMode")
        toggleFullScreenModeTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("fullscreen_mode") + "    (F11)"
        If ZenneRixUiHelper.UseNewTheme Then
            toggleFullScreenModeTool.SharedProps.AppearancesLarge.Appearance.Image = UI.ThemeIconHelper.MainMenuDropDown_Icon("{far-expand-arrows}", 0)
            toggleFullScreenModeTool.SharedProps.AppearancesLarge.HotTrackAppearance.Image = UI.ThemeIconHelper.MainMenuDropDown_HotTracked_Icon("{far-expand-arrows}", 0)
            toggleFullScreenModeTool.SharedProps.AppearancesLarge.PressedAppearance.Image = UI.ThemeIconHelper.MainMenuDropDown_Pressed_Icon("{far-expand-arrows}", 0)
        End If

        ' These three are registered one at a time instead of with AddRange, but all of them still
        ' have to be in the manager before the AddTool calls below use their keys.
        IntraToolbarManager.Tools.Add(optionsMenu)
        IntraToolbarManager.Tools.Add(preferencesButtonTool)
        IntraToolbarManager.Tools.Add(toggleFullScreenModeTool)

        optionsMenu.Tools.AddTool(preferencesButtonTool.Key)
        ' The Options menu reads Preferences, separator, Full Screen.
        optionsMenu.Tools.AddTool(toggleFullScreenModeTool.Key).InstanceProps.IsFirstInGroup = True

        '***********************************************************
        '****** COMMAND MENU*****
        '***********************************************************
        commandMenu = New PopupMenuTool("Command")
        commandMenu.SharedProps.Caption = "&" & ResourceValuesContext.Instance.GetString("command")
        commandMenu.SharedProps.Category = "IntraMainMenu"

        ' This is a local typed by inference from New ButtonTool. Like the other locals in this
        ' section, it can later be reached only through its key "SubmitButtonTool".
        Dim SubmitButtonTool = New ButtonTool("SubmitButtonTool")
        SubmitButtonTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("submit") & "     (F5)"
        SubmitButtonTool.SharedProps.Category = "CommandTools"
        ' Under the new theme the blue ThemeResourcesV7 bitmap is used at rest and the light one
        ' for both hover and press. Under the old theme Submit gets no image.
        If ZenneRixUiHelper.UseNewTheme Then
            SubmitButtonTool.SharedProps.AppearancesLarge.Appearance.Image = ThemeResourcesV7.MainMenuIcons.Submit_Blue
            SubmitButtonTool.SharedProps.AppearancesLarge.HotTrackAppearance.Image = ThemeResourcesV7.MainMenuIcons.Submit_Light
            SubmitButtonTool.SharedProps.AppearancesLarge.PressedAppearance.Image = ThemeResourcesV7.MainMenuIcons.Submit_Light
        End If

        ' Select All sets neither a Category nor an image. Its "(Ctrl-A)" hint is caption text and
        ' binds no shortcut here.
        Dim SelectAllAssetsButtonTool = New ButtonTool("SelectAllAssets")
        SelectAllAssetsButtonTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("select_all") & "   (Ctrl-A)"

        ' The key "Clear All" contains a space. Keys are matched as whole strings, so any lookup
        ' of this tool must use the exact text, space included.
        Dim ClearAllButtonTool = New ButtonTool("Clear All")
        ClearAllButtonTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("clear_all")
        ClearAllButtonTool.SharedProps.Category = "CommandTools"
        If ZenneRixUiHelper.UseNewTheme Then
            ClearAllButtonTool.SharedProps.AppearancesLarge.Appearance.Image = UI.ThemeIconHelper.MainMenuDropDown_Icon("{fas-trash}", 0)
            ClearAllButtonTool.SharedProps.AppearancesLarge.HotTrackAppearance.Image = UI.ThemeIconHelper.MainMenuDropDown_HotTracked_Icon("{fas-trash}", 0)
            ClearAllButtonTool.SharedProps.AppearancesLarge.PressedAppearance.Image = UI.ThemeIconHelper.MainMenuDropDown_Pressed_Icon("{fas-trash}", 0)
        End If

        ' alertMenu is a PopupMenuTool placed inside the Command menu, so it opens as a cascading
        ' submenu. It carries the "IntraMainMenu" category even though it is nested.
        Dim alertMenu = New PopupMenuTool("FlagTool")
        alertMenu.SharedProps.Caption = ResourceValuesContext.Instance.GetString("alerts") & "..."
        alertMenu.SharedProps.Category = "IntraMainMenu"
        If ZenneRixUiHelper.UseNewTheme Then
            alertMenu.SharedProps.AppearancesLarge.Appearance.Image = UI.ThemeIconHelper.MainMenuDropDown_Icon("{mar-flag}", 0)
            alertMenu.SharedProps.AppearancesLarge.HotTrackAppearance.Image = UI.ThemeIconHelper.MainMenuDropDown_HotTracked_Icon("{mar-flag}", 0)
            alertMenu.SharedProps.AppearancesLarge.PressedAppearance.Image = UI.ThemeIconHelper.MainMenuDropDown_Pressed_Icon("{mar-flag}", 0)
        End If

        Dim addRecipFlagButtonTool = New ButtonTool("AddRecipientFlagButtonTool")
        addRecipFlagButtonTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("add_person_alert") & "..."
        addRecipFlagButtonTool.SharedProps.Category = "CommandTools"
        addRecipFlagButtonTool.SharedProps.AppearancesLarge.Appearance.Image = ZenneRixUiHelper.SelectImage(SharedResourceHelper.RecipLoc_Dark_32x32, SharedResourceHelper.RecipLoc_Dark_HighContrast_32x32)

        Dim addAssetFlagButtonTool = New ButtonTool("AddAssetFlagButtonTool")
        ' This caption comes from profile settings and English literals rather than a resource.
        ' For example, an AssetName of "Pallet" yields "Add Pallet Alert...". The name is read
        ' once here, so a later change to the setting does not alter this caption.
        addAssetFlagButtonTool.SharedProps.Caption = "Add " & ZenneRixData.GetProfileSettings().SpeedConsole.AssetName & " Alert..."
        addAssetFlagButtonTool.SharedProps.Category = "CommandTools"
        ' The asset alert always uses the high-contrast asset bitmap, while the person alert above
        ' goes through SelectImage.
        addAssetFlagButtonTool.SharedProps.AppearancesLarge.Appearance.Image = SharedResourceHelper.Asset_Dark_HighContrast_32x32

        ' One call registers all seven Command tools, including the nested alertMenu and both of
        ' its items, before any of them are placed by key.
        IntraToolbarManager.Tools.AddRange(New ToolBase() {commandMenu, SubmitButtonTool, SelectAllAssetsButtonTool, ClearAllButtonTool, alertMenu, addRecipFlagButtonTool, addAssetFlagButtonTool})
        ' The Alerts submenu lists the person alert first, then the asset alert.
        alertMenu.Tools.AddTool(addRecipFlagButtonTool.Key)
        alertMenu.Tools.AddTool(addAssetFlagButtonTool.Key)

        commandMenu.Tools.AddTool(SubmitButtonTool.Key)
        commandMenu.Tools.AddTool(SelectAllAssetsButtonTool.Key)
        commandMenu.Tools.AddTool(ClearAllButtonTool.Key)
        ' Adding alertMenu by key nests the whole submenu as the last Command entry, giving
        ' Submit, Select All, Clear All, then Alerts, with no separators.
        commandMenu.Tools.AddTool(alertMenu.Key)

        '***********************************************************
        '****** TOOLS MENU*****
        '***********************************************************
        toolsMenu = New PopupMenuTool("ToolsMenu")
        ' Unlike the other top-level captions, this one gets no "&" prefix, so no access-key
        ' character is marked for Tools. Its category is the literal "Tools".
        toolsMenu.SharedProps.Caption = ResourceValuesContext.Instance.GetString("tools")
        toolsMenu.SharedProps.Category = "Tools"

        ' The key "GalnoRel" differs from both the variable name and the caption, and lookups in
        ' the manager go by that key.
        Dim LaunchLabelDesignerTool As New ButtonTool("GalnoRel")
        ' With AllowMultipleInstances set to False, the manager keeps at most one instance of this
        ' tool across all toolbars and menus.
        LaunchLabelDesignerTool.SharedProps.AllowMultipleInstances = False
        LaunchLabelDesignerTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("label_designer")
        LaunchLabelDesignerTool.SharedProps.Category = ResourceValuesContext.Instance.GetString("tools")
        LaunchLabelDesignerTool.SharedProps.ToolTipText = ResourceValuesContext.Instance.GetString("launch_label_designer")
        ' Added appearance for small icon to avoid scaling the large icon down which created a blurry icon. When we redo the icons tell the creator of this one to make separate icons for large and small (This one should be 20x20 @ 96 DPI (16x16 @ 100%)).
        LaunchLabelDesignerTool.SharedProps.AppearancesSmall.Appearance.Image = SharedResourceHelper.Barcode2_Small
        ' 2-Color Icons from:https://tablericons.com/ (New Theme)
        If ZenneRixUiHelper.UseNewTheme Then

            LaunchLabelDesignerTool.SharedProps.AppearancesLarge.Appearance.Image = ThemeResourcesV7.MainMenuIcons.LabelDesigner_Red
            LaunchLabelDesignerTool.SharedProps.AppearancesLarge.HotTrackAppearance.Image = ThemeResourcesV7.MainMenuIcons.LabelDesigner_Light
            LaunchLabelDesignerTool.SharedProps.AppearancesLarge.PressedAppearance.Image = ThemeResourcesV7.MainMenuIcons.LabelDesigner_Light
        Else
            LaunchLabelDesignerTool.SharedProps.AppearancesLarge.Appearance.Image = SharedResourceHelper.Barcode2_Large
        End If

        'New search button for Search Screen
        searchButtonTool = New ButtonTool("SearchScreen")
        searchButtonTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("search") & "..."
        searchButtonTool.SharedProps.Category = ResourceValuesContext.Instance.GetString("tools")
        searchButtonTool.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText

        ' KEYBOARD SHORTCUT
        searchButtonTool.SharedProps.Shortcut = Shortcut.CtrlF
        ' Search sets both the plain appearances (MainMenu_* images), used where the tool sits
        ' directly on a toolbar, and the OnMenu appearances (MainMenuDropDown_* images), used when
        ' it shows inside a drop-down such as Tools.
        If ZenneRixUiHelper.UseNewTheme Then
            searchButtonTool.SharedProps.AppearancesLarge.Appearance.Image = UI.ThemeIconHelper.MainMenu_Icon("{fas-magnifying-glass}", 18)
            searchButtonTool.SharedProps.AppearancesLarge.HotTrackAppearance.Image = UI.ThemeIconHelper.MainMenu_HotTracked_Icon("{fas-magnifying-glass}", 18)
            searchButtonTool.SharedProps.AppearancesLarge.PressedAppearance.Image = UI.ThemeIconHelper.MainMenu_Pressed_Icon("{fas-magnifying-glass}", 18)
            searchButtonTool.SharedProps.AppearancesLarge.AppearanceOnMenu.Image = UI.ThemeIconHelper.MainMenuDropDown_Icon("{fas-magnifying-glass}", 18)
            searchButtonTool.SharedProps.AppearancesLarge.HotTrackAppearanceOnMenu.Image = UI.ThemeIconHelper.MainMenuDropDown_HotTracked_Icon("{fas-magnifying-glass}", 18)
            searchButtonTool.SharedProps.AppearancesLarge.PressedAppearanceOnMenu.Image = UI.ThemeIconHelper.MainMenuDropDown_Pressed_Icon("{fas-magnifying-glass}", 18)
        Else
            searchButtonTool.SharedProps.AppearancesLarge.Appearance.Image = SharedResourceHelper.SearchButton_Large
        End If

        ' printRecipientLabels is a form field and gets no image under either theme.
        printRecipientLabels = New ButtonTool("PrintRecipients")
        printRecipientLabels.SharedProps.Caption = ResourceValuesContext.Instance.GetString("print_recipient_labels")
        printRecipientLabels.SharedProps.Category = ResourceValuesContext.Instance.GetString("tools")
        printRecipientLabels.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText

        ' Reports has no UseNewTheme branch, so it uses the same bitmap under both themes.
        Dim reportsButtonTool = New ButtonTool("Reports")
        reportsButtonTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("reports") & "..."
        reportsButtonTool.SharedProps.Category = ResourceValuesContext.Instance.GetString("tools")
        reportsButtonTool.SharedProps.AppearancesLarge.Appearance.Image = SharedResourceHelper.Reports_32x32

        ' The website item sets its images regardless of theme. The rest image uses the plain
        ' Appearance, while hover and press use the OnMenu variants, which apply because the tool
        ' sits in a menu.
        Dim intraWebsiteButtonTool = New ButtonTool("ZenneRixWebsite")
        intraWebsiteButtonTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("intra_website")
        intraWebsiteButtonTool.SharedProps.Category = ResourceValuesContext.Instance.GetString("tools")
        intraWebsiteButtonTool.SharedProps.AppearancesLarge.Appearance.Image = UI.ThemeIconHelper.MainMenuDropDown_Icon("{mao-open-in-browser}", 0)
        intraWebsiteButtonTool.SharedProps.AppearancesLarge.HotTrackAppearanceOnMenu.Image = UI.ThemeIconHelper.MainMenuDropDown_HotTracked_Icon("{mao-open-in-browser}", 0)
        intraWebsiteButtonTool.SharedProps.AppearancesLarge.PressedAppearanceOnMenu.Image = UI.ThemeIconHelper.MainMenuDropDown_Pressed_Icon("{mao-open-in-browser}", 0)

        Dim managementConsoleTool As New ButtonTool("ManagementConsole")
        managementConsoleTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("launch_management_console") & "..."
        managementConsoleTool.SharedProps.Category = ResourceValuesContext.Instance.GetString("tools")
        managementConsoleTool.SharedProps.AppearancesLarge.Appearance.Image = SharedResourceHelper.IntraManagementConsole_32x32


        ' printRecipientLabels is last in this array but third in the menu. Menu order comes from
        ' the AddTool calls below, not from the order of registration.
        IntraToolbarManager.Tools.AddRange(New ToolBase() {toolsMenu, LaunchLabelDesignerTool, searchButtonTool, reportsButtonTool, intraWebsiteButtonTool, managementConsoleTool, printRecipientLabels})

        ' Launch Label Designer
        toolsMenu.Tools.AddTool(LaunchLabelDesignerTool.Key)
        toolsMenu.Tools.AddTool(searchButtonTool.Key)
        toolsMenu.Tools.AddTool(printRecipientLabels.Key)
        ' The separator before Reports splits Label Designer, Search and Print Recipient Labels
        ' from Reports, the website item and Management Console.
        toolsMenu.Tools.AddTool(reportsButtonTool.Key).InstanceProps.IsFirstInGroup = True
        toolsMenu.Tools.AddTool(intraWebsiteButtonTool.Key)
        toolsMenu.Tools.AddTool(managementConsoleTool.Key)

        '***********************************************************
        '****** LAYOUTS MENU*****
        '***********************************************************
        Dim buttonTool As ButtonTool
        layoutsMenu = New PopupMenuTool("LayoutsMenu")
        layoutsMenu.SharedProps.Caption = "&" & ResourceValuesContext.Instance.GetString("layouts")
        layoutsMenu.SharedProps.Category = ResourceValuesContext.Instance.GetString("layouts")

        ' screenDesignerTool is a form field. Its caption is the "start_screen_designer" resource
        ' and its Visible flag is set explicitly to True.
        screenDesignerTool = New ButtonTool("ToggleScreenDesigner")
        screenDesignerTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("start_screen_designer")
        screenDesignerTool.SharedProps.Category = ResourceValuesContext.Instance.GetString("layouts")
        screenDesignerTool.SharedProps.DisplayStyle = ToolDisplayStyle.ImageAndText
        screenDesignerTool.SharedProps.Visible = True
        If ZenneRixUiHelper.UseNewTheme Then
            screenDesignerTool.SharedProps.AppearancesLarge.Appearance.Image = UI.ThemeIconHelper.MainMenuDropDown_Icon("{mao-dashboard}", 0)
            screenDesignerTool.SharedProps.AppearancesLarge.HotTrackAppearance.Image = UI.ThemeIconHelper.MainMenuDropDown_HotTracked_Icon("{mao-dashboard}", 0)
            screenDesignerTool.SharedProps.AppearancesLarge.PressedAppearance.Image = UI.ThemeIconHelper.MainMenuDropDown_Pressed_Icon("{mao-dashboard}", 0)
        Else
            screenDesignerTool.SharedProps.AppearancesLarge.Appearance.Image = SharedResourceHelper.StartScreenDesigner_Large
        End If


        ' This popup is nested inside Layouts as the "save layout to" submenu. With
        ' DropDownArrowStyle set to None, no drop-down arrow is drawn for it, and it has no image.
        _saveLayoutsAsPopupTool = New PopupMenuTool("SaveLayoutAs")
        _saveLayoutsAsPopupTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("save_layout_to")
        _saveLayoutsAsPopupTool.DropDownArrowStyle = DropDownArrowStyle.None

        _saveLayoutTool = New ButtonTool("SaveLayout")
        _saveLayoutTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("save_layout")
        If ZenneRixUiHelper.UseNewTheme Then
            _saveLayoutTool.SharedProps.AppearancesLarge.Appearance.Image = UI.ThemeIconHelper.MainMenuDropDown_Icon("{fas-floppy-disk}", 0)
            _saveLayoutTool.SharedProps.AppearancesLarge.HotTrackAppearance.Image = UI.ThemeIconHelper.MainMenuDropDown_HotTracked_Icon("{fas-floppy-disk}", 0)
            _saveLayoutTool.SharedProps.AppearancesLarge.PressedAppearance.Image = UI.ThemeIconHelper.MainMenuDropDown_Pressed_Icon("{fas-floppy-disk}", 0)
        Else
            _saveLayoutTool.SharedProps.AppearancesLarge.Appearance.Image = SharedResourceHelper.Save_32x32
        End If

        _saveLayoutAsFileTool = New ButtonTool("SaveLayoutAsFile")
        ' The caption reuses the plain "file" resource, the same text as the File menu; its place
        ' under the "save layout to" submenu gives it its meaning. The database item below works
        ' the same way.
        _saveLayoutAsFileTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("file")
        If ZenneRixUiHelper.UseNewTheme Then
            _saveLayoutAsFileTool.SharedProps.AppearancesLarge.Appearance.Image = ThemeResourcesV7.MainMenuIcons.File_Dark
            _saveLayoutAsFileTool.SharedProps.AppearancesLarge.HotTrackAppearance.Image = ThemeResourcesV7.MainMenuIcons.File_Light
            _saveLayoutAsFileTool.SharedProps.AppearancesLarge.PressedAppearance.Image = ThemeResourcesV7.MainMenuIcons.File_Light
        Else
            _saveLayoutAsFileTool.SharedProps.AppearancesLarge.Appearance.Image = SharedResourceHelper.SaveAs_32x32
        End If

        _saveLayoutToDatabaseTool = New ButtonTool("SaveLayoutToDatabase")
        _saveLayoutToDatabaseTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("database")
        If ZenneRixUiHelper.UseNewTheme Then
            _saveLayoutToDatabaseTool.SharedProps.AppearancesLarge.Appearance.Image = ThemeResourcesV7.MainMenuIcons.Database_Dark
            _saveLayoutToDatabaseTool.SharedProps.AppearancesLarge.HotTrackAppearance.Image = ThemeResourcesV7.MainMenuIcons.Database_Light
            _saveLayoutToDatabaseTool.SharedProps.AppearancesLarge.PressedAppearance.Image = ThemeResourcesV7.MainMenuIcons.Database_Light
        Else
            _saveLayoutToDatabaseTool.SharedProps.AppearancesLarge.Appearance.Image = SharedResourceHelper.DatabaseDocument_32x32
        End If

        _resetLayoutTool = New ButtonTool("ResetLayout")
        _resetLayoutTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("reset_layout")
        If ZenneRixUiHelper.UseNewTheme Then
            _resetLayoutTool.SharedProps.AppearancesLarge.Appearance.Image = UI.ThemeIconHelper.MainMenuDropDown_Icon("{mao-restore}", 0)
            _resetLayoutTool.SharedProps.AppearancesLarge.HotTrackAppearance.Image = UI.ThemeIconHelper.MainMenuDropDown_HotTracked_Icon("{mao-restore}", 0)
            _resetLayoutTool.SharedProps.AppearancesLarge.PressedAppearance.Image = UI.ThemeIconHelper.MainMenuDropDown_Pressed_Icon("{mao-restore}", 0)
        Else
            _resetLayoutTool.SharedProps.AppearancesLarge.Appearance.Image = SharedResourceHelper.Refresh_Blue_32x32
        End If
        _manageLayoutsTool = New ButtonTool("ManageLayouts")
        _manageLayoutsTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("manage_layouts")
        If ZenneRixUiHelper.UseNewTheme Then
            _manageLayoutsTool.SharedProps.AppearancesLarge.Appearance.Image = UI.ThemeIconHelper.MainMenuDropDown_Icon("{fas-cog}", 0)
            _manageLayoutsTool.SharedProps.AppearancesLarge.HotTrackAppearance.Image = UI.ThemeIconHelper.MainMenuDropDown_HotTracked_Icon("{fas-cog}", 0)
            _manageLayoutsTool.SharedProps.AppearancesLarge.PressedAppearance.Image = UI.ThemeIconHelper.MainMenuDropDown_Pressed_Icon("{fas-cog}", 0)
        Else
            _manageLayoutsTool.SharedProps.AppearancesLarge.Appearance.Image = SharedResourceHelper.ManageScreenLayouts_32x32

        End If

        ' The caption is built from two resources. For example, "Layout" and "Default" give
        ' "Layout: Default". A Segmented arrow splits the tool into a button part and an arrow
        ' part.
        _selectedLayoutTool = New PopupMenuTool("Layouts.Selected")
        _selectedLayoutTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("layout") + ": " + ResourceValuesContext.Instance.GetString("default")
        _selectedLayoutTool.DropDownArrowStyle = DropDownArrowStyle.Segmented
        _selectedLayoutTool.SharedProps.DisplayStyle = ToolDisplayStyle.ImageAndText
        ' The selected-layout tool starts hidden. It is registered with the manager below, but no
        ' AddTool in this method places it on any menu or bar.
        _selectedLayoutTool.SharedProps.Visible = False
        If ZenneRixUiHelper.UseNewTheme Then
            _selectedLayoutTool.SharedProps.AppearancesLarge.Appearance.Image = UI.ThemeIconHelper.MainMenu_Icon("{far-table-layout}", 20)
            _selectedLayoutTool.SharedProps.AppearancesLarge.HotTrackAppearance.Image = UI.ThemeIconHelper.MainMenu_HotTracked_Icon("{far-table-layout}", 20)
            _selectedLayoutTool.SharedProps.AppearancesLarge.PressedAppearance.Image = UI.ThemeIconHelper.MainMenu_Pressed_Icon("{far-table-layout}", 20)
        Else
            _selectedLayoutTool.SharedProps.AppearancesLarge.Appearance.Image = SharedResourceHelper.ScreenLayoutsButton_Large
        End If


        IntraToolbarManager.Tools.AddRange(New ToolBase() {layoutsMenu, screenDesignerTool, _saveLayoutTool, _saveLayoutsAsPopupTool, _saveLayoutAsFileTool, _saveLayoutToDatabaseTool,
                                _resetLayoutTool, _selectedLayoutTool, _manageLayoutsTool})

        ' The Layouts menu reads Reset, separator, Save, the save-to submenu, separator, Screen
        ' Designer, separator, Manage Layouts.
        layoutsMenu.Tools.AddTool(_resetLayoutTool.Key)
        layoutsMenu.Tools.AddTool(_saveLayoutTool.Key).InstanceProps.IsFirstInGroup = True
        layoutsMenu.Tools.AddTool(_saveLayoutsAsPopupTool.Key)

        layoutsMenu.Tools.AddTool(screenDesignerTool.Key).InstanceProps.IsFirstInGroup = True
        layoutsMenu.Tools.AddTool(_manageLayoutsTool.Key).InstanceProps.IsFirstInGroup = True

        ' In the save-to submenu Database comes before File, even though the file tool was created
        ' first.
        _saveLayoutsAsPopupTool.Tools.AddTool(_saveLayoutToDatabaseTool.Key)
        _saveLayoutsAsPopupTool.Tools.AddTool(_saveLayoutAsFileTool.Key)

        '****** WINDOW MENU****
        windowMenu = New PopupMenuTool("WindowMenu")
        windowMenu.SharedProps.Caption = "&" & ResourceValuesContext.Instance.GetString("window")
        windowMenu.SharedProps.Category = ResourceValuesContext.Instance.GetString("window")

        toDosWindowTool = New StateButtonTool("ToDosWindow")
        toDosWindowTool.SharedProps.Tag = SpeedConsoleWindows.ToDos
        toDosWindowTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("todos")
        toDosWindowTool.SharedProps.AppearancesLarge.Appearance.Image = ZenneRixUiHelper.SelectImage(SharedResourceHelper.ToDo_Dark_20x20, SharedResourceHelper.ToDo_Dark_HighContrast_20x20)
        ' To-Dos is still added as the first Window entry, but it is not shown while Visible stays
        ' False.
        toDosWindowTool.SharedProps.Visible = False

        itemVarsWindowTool = New StateButtonTool("ItemVarsWindow")
        itemVarsWindowTool.SharedProps.Tag = SpeedConsoleWindows.ItemVars
        itemVarsWindowTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("item_variables")
        itemVarsWindowTool.SharedProps.AppearancesLarge.Appearance.Image = UI.ThemeIconHelper.MainMenuDropDown_Icon("{mao-inventory-2}", 0)
        itemVarsWindowTool.SharedProps.AppearancesLarge.HotTrackAppearance.Image = UI.ThemeIconHelper.MainMenuDropDown_HotTracked_Icon("{mao-inventory-2}", 0)
        ' DisplayCheckmark shows the checked state as a check mark beside the caption. Only this
        ' toggle sets MenuDisplayStyle here.
        itemVarsWindowTool.MenuDisplayStyle = StateButtonMenuDisplayStyle.DisplayCheckmark

        Dim historyVarsWindowTool = New StateButtonTool("HistoryVarsWindow")
        historyVarsWindowTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("history_variables")
        historyVarsWindowTool.SharedProps.Tag = SpeedConsoleWindows.HistoryVars
        ' Only this toggle sets CustomizedDisplayStyle, to ImageAndText.
        historyVarsWindowTool.CustomizedDisplayStyle = ToolDisplayStyle.ImageAndText
        historyVarsWindowTool.SharedProps.AppearancesLarge.Appearance.Image = UI.ThemeIconHelper.MainMenuDropDown_Icon("{mao-event-note}", 0)
        historyVarsWindowTool.SharedProps.AppearancesLarge.HotTrackAppearance.Image = UI.ThemeIconHelper.MainMenuDropDown_HotTracked_Icon("{mao-event-note}", 0)

        Dim flagsWindowTool = New StateButtonTool("FlagsWindow")
        flagsWindowTool.SharedProps.Tag = SpeedConsoleWindows.Flags
        flagsWindowTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("alerts")
        flagsWindowTool.SharedProps.AppearancesLarge.Appearance.Image = UI.ThemeIconHelper.MainMenuDropDown_Icon("{mar-flag}", 0)
        ' The Alerts, Signature, Snapshot, Attachments and Carriers toggles set a rest image plus
        ' only the OnMenu hover image, with no theme branch.
        flagsWindowTool.SharedProps.AppearancesLarge.HotTrackAppearanceOnMenu.Image = UI.ThemeIconHelper.MainMenuDropDown_HotTracked_Icon("{mar-flag}", 0)

        Dim SignatureWindowTool = New StateButtonTool("SignatureWindow")
        SignatureWindowTool.SharedProps.Tag = SpeedConsoleWindows.Signature
        SignatureWindowTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("signature")
        SignatureWindowTool.SharedProps.AppearancesLarge.Appearance.Image = UI.ThemeIconHelper.MainMenuDropDown_Icon("{far-signature}", -1)
        SignatureWindowTool.SharedProps.AppearancesLarge.HotTrackAppearanceOnMenu.Image = UI.ThemeIconHelper.MainMenuDropDown_HotTracked_Icon("{far-signature}", -1)

        Dim PhotoWindowTool = New StateButtonTool("PhotoWindow")
        PhotoWindowTool.SharedProps.Tag = SpeedConsoleWindows.Snapshot
        PhotoWindowTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("snapshot")
        PhotoWindowTool.SharedProps.AppearancesLarge.Appearance.Image = UI.ThemeIconHelper.MainMenuDropDown_Icon("{fas-camera}", -1)
        PhotoWindowTool.SharedProps.AppearancesLarge.HotTrackAppearanceOnMenu.Image = UI.ThemeIconHelper.MainMenuDropDown_HotTracked_Icon("{fas-camera}", -1)

        Dim attachmentsWindowTool = New StateButtonTool("AttachmentsWindow")
        ' The Tag holds the window this toggle stands for.
        attachmentsWindowTool.SharedProps.Tag = SpeedConsoleWindows.Attachments
        attachmentsWindowTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("attachments")
        attachmentsWindowTool.SharedProps.AppearancesLarge.Appearance.Image = UI.ThemeIconHelper.MainMenuDropDown_Icon("{far-paperclip}", -1)
        attachmentsWindowTool.SharedProps.AppearancesLarge.HotTrackAppearanceOnMenu.Image = UI.ThemeIconHelper.MainMenuDropDown_HotTracked_Icon("{far-paperclip}", -1)

        Dim CarriersWindowTool = New StateButtonTool("CarriersWindow")
        CarriersWindowTool.SharedProps.Tag = SpeedConsoleWindows.Carrier
        CarriersWindowTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("carriers")
        CarriersWindowTool.SharedProps.AppearancesLarge.Appearance.Image = UI.ThemeIconHelper.MainMenuDropDown_Icon("{fas-truck}", -1)
        CarriersWindowTool.SharedProps.AppearancesLarge.HotTrackAppearanceOnMenu.Image = UI.ThemeIconHelper.MainMenuDropDown_HotTracked_Icon("{fas-truck}", -1)

        ' Scan History is declared with an explicit type and uses one fixed high-contrast bitmap
        ' under both themes.
        Dim ScanHistoryWindowTool As StateButtonTool = New StateButtonTool("ScanHistoryWindow")
        ScanHistoryWindowTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("scan_history")
        ScanHistoryWindowTool.SharedProps.Tag = SpeedConsoleWindows.ScanHistory
        ScanHistoryWindowTool.SharedProps.AppearancesLarge.Appearance.Image = SharedResourceHelper.History_Dark_HighContrast_32x32

        IntraToolbarManager.Tools.AddRange(New ToolBase() {windowMenu, toDosWindowTool, itemVarsWindowTool,
                                            historyVarsWindowTool, flagsWindowTool, SignatureWindowTool, PhotoWindowTool, attachmentsWindowTool,
                                       CarriersWindowTool, ScanHistoryWindowTool})

        windowMenu.Tools.AddTool(toDosWindowTool.Key)
        windowMenu.Tools.AddTool(itemVarsWindowTool.Key).InstanceProps.IsFirstInGroup = True
        ' AddToolRange appends these five keys in array order with no separators. The full menu
        ' reads To-Dos, separator, Item Variables, History Variables, Alerts, Signature, Snapshot,
        ' Attachments, separator, Carriers, Scan History.
        windowMenu.Tools.AddToolRange({historyVarsWindowTool.Key, flagsWindowTool.Key, SignatureWindowTool.Key, PhotoWindowTool.Key, attachmentsWindowTool.Key})
        windowMenu.Tools.AddTool(CarriersWindowTool.Key).InstanceProps.IsFirstInGroup = True
        windowMenu.Tools.AddTool(ScanHistoryWindowTool.Key)

        '***********************************************************
        '****** HELP MENU*****
        '***********************************************************
        helpMenu = New PopupMenuTool("HelpMenu")
        helpMenu.SharedProps.Caption = "&" & ResourceValuesContext.Instance.GetString("help")
        helpMenu.SharedProps.Category = "IntraMainMenu"
        ' The same buttonTool variable now holds About. It sets both a large and a small image, so
        ' whichever size the manager draws has its own bitmap.
        buttonTool = New ButtonTool("AboutMenuItem")
        buttonTool.SharedPropsInternal.Caption = ResourceValuesContext.Instance.GetString("about") & "..."
        buttonTool.SharedPropsInternal.Category = ResourceValuesContext.Instance.GetString("help")
        buttonTool.SharedProps.AppearancesLarge.Appearance.Image = SharedResourceHelper.ElriNor_32x32
        buttonTool.SharedProps.AppearancesSmall.Appearance.Image = SharedResourceHelper.ElriNor_16x16

        ' About is the only item the Help menu gets here.
        IntraToolbarManager.Tools.AddRange(New ToolBase() {helpMenu, buttonTool})
        ' After this, the key array below places the menus on the bar in the order File, Options,
        ' Command, Tools, Window, Layouts, Help. That array, not the build order, decides the
        ' order, which is why Window comes before Layouts.
        helpMenu.Tools.AddTool(buttonTool.Key)

        '***********************************************************
        '****** TOOL MENU AND FORM WINDOWS MENU *****
        '***********************************************************
        mainMenuBar.Tools.AddToolRange(New String() {fileMenu.Key, optionsMenu.Key, commandMenu.Key, toolsMenu.Key, windowMenu.Key, layoutsMenu.Key, helpMenu.Key})

    End Sub

End Class
