Imports Elvetix.Core.Win.UI
Imports Elvetix.Core.Win.UI.FontIcons
Imports Elvetix.Core.Win.UI.FontIcons.IconFontHelper

Public Module ThemeIconHelper
    ''' <summary>
    ''' Menu, tab and button sizes share these constants, so changing one resizes every icon that
    ''' uses it.
    ''' </summary>
    Public Const MAIN_MENU_ICON_SIZE = 20
    Public Const MAIN_MENU_DROPDOWN_ICON_SIZE = 22
    Public Const DOCK_TAB_ICON_SIZE = 16
    Public Const TAB_ICON_SIZE = 16
    Public Const BUTTON_ICON_SIZE = 16

    ''' <summary>
    ''' Only the third argument follows the size parameter; the second stays at MAIN_MENU_ICON_SIZE
    ''' even when a caller passes another size.
    ''' </summary>
    Public Function MainMenu_Icon(ByVal icon As String, Optional size As Integer = MAIN_MENU_ICON_SIZE) As Image
        Return FontIcons.IconFontHelper.CreateImage2(icon, MAIN_MENU_ICON_SIZE, size, ZenneRixUiHelper.ThemeColors.White, ZenneRixUiHelper.ThemeColors.PrimaryColor)
    End Function
    ''' <summary>
    ''' The two colours are the reverse of MainMenu_Icon's order, which marks the hot-tracked state.
    ''' </summary>
    Public Function MainMenu_HotTracked_Icon(ByVal icon As String, Optional size As Integer = MAIN_MENU_ICON_SIZE) As Image
        Return FontIcons.IconFontHelper.CreateImage2(icon, MAIN_MENU_ICON_SIZE, size, ZenneRixUiHelper.ThemeColors.PrimaryColor, Color.White)
    End Function
    Public Function MainMenu_Pressed_Icon(ByVal icon As String, Optional size As Integer = MAIN_MENU_ICON_SIZE) As Image
        Return FontIcons.IconFontHelper.CreateImage2(icon, MAIN_MENU_ICON_SIZE, size, ZenneRixUiHelper.ThemeColors.PrimaryColor, Color.White)
    End Function

    ''' <summary>
    ''' The third argument is 22 plus adjustSize, so an adjustSize of -4 yields 18 while the second
    ''' argument stays at 22.
    ''' </summary>
    Public Function MainMenuDropDown_Icon(ByVal icon As String, Optional adjustSize As Integer = 0) As Image
        Return FontIcons.IconFontHelper.CreateImage2(icon, MAIN_MENU_DROPDOWN_ICON_SIZE, MAIN_MENU_DROPDOWN_ICON_SIZE + adjustSize, ZenneRixUiHelper.ThemeColors.Dark_Gray, Color.White)
    End Function
    Public Function MainMenuDropDown_HotTracked_Icon(ByVal icon As String, Optional adjustSize As Integer = 0) As Image
        Return FontIcons.IconFontHelper.CreateImage2(icon, MAIN_MENU_DROPDOWN_ICON_SIZE, MAIN_MENU_DROPDOWN_ICON_SIZE + adjustSize, Color.White, Color.White)
    End Function
    Public Function MainMenuDropDown_Pressed_Icon(ByVal icon As String, Optional adjustSize As Integer = 0) As Image
        Return FontIcons.IconFontHelper.CreateImage2(icon, MAIN_MENU_DROPDOWN_ICON_SIZE, MAIN_MENU_DROPDOWN_ICON_SIZE + adjustSize, Color.White, Color.White)
    End Function

    ''' <summary>
    ''' With no As clause, the DockTab and Tab functions return Object, not Image. Both sizes
    ''' resolve to 16 here.
    ''' </summary>
    Public Function DockTab_Icon(ByVal icon As String)
        Return FontIcons.IconFontHelper.CreateImage2(icon, DOCK_TAB_ICON_SIZE, TAB_ICON_SIZE, ZenneRixUiHelper.ThemeColors.PrimaryColor, Color.White)
    End Function
    Public Function DockTab_SelectedTab_Icon(ByVal icon As String)
        Return FontIcons.IconFontHelper.CreateImage2(icon, DOCK_TAB_ICON_SIZE, TAB_ICON_SIZE, ZenneRixUiHelper.ThemeColors.PrimaryColor, Color.White)
    End Function
    Public Function DockTab_HotTrackTab_Icon(ByVal icon As String)
        Return FontIcons.IconFontHelper.CreateImage2(icon, DOCK_TAB_ICON_SIZE, TAB_ICON_SIZE, ZenneRixUiHelper.ThemeColors.PrimaryColor, Color.White)
    End Function
    Public Function DockTab_PaneCaption_Icon(ByVal icon As String)
        Return FontIcons.IconFontHelper.CreateImage2(icon, DOCK_TAB_ICON_SIZE, TAB_ICON_SIZE, ZenneRixUiHelper.ThemeColors.PrimaryColor, Color.White)
    End Function


    Public Function Tab_Icon(ByVal icon As String)
        Return FontIcons.IconFontHelper.CreateImage2(icon, TAB_ICON_SIZE, TAB_ICON_SIZE, ZenneRixUiHelper.ThemeColors.PrimaryColor, Color.White)
    End Function
    ''' <summary>
    ''' The two colours are the reverse of Tab_Icon's order.
    ''' </summary>
    Public Function Tab_Selected_Icon(ByVal icon As String)
        Return FontIcons.IconFontHelper.CreateImage2(icon, TAB_ICON_SIZE, TAB_ICON_SIZE, Color.White, ZenneRixUiHelper.ThemeColors.PrimaryColor)
    End Function

    'Buttons
    Public Function PrimaryButton_Icon(ByVal icon As String, Optional size As Integer = BUTTON_ICON_SIZE)
        ' Color.Transparent goes in the second colour slot for both button styles; they differ
        ' only in the first colour.
        Return FontIcons.IconFontHelper.CreateImage2(icon, BUTTON_ICON_SIZE, size, Color.White, Color.Transparent)
    End Function
    Public Function Button_Icon(ByVal icon As String, Optional size As Integer = BUTTON_ICON_SIZE)
        Return FontIcons.IconFontHelper.CreateImage2(icon, BUTTON_ICON_SIZE, size, ZenneRixUiHelper.ThemeColors.PrimaryColor, Color.Transparent)
    End Function
End Module
