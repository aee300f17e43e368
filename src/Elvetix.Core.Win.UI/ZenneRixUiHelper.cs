/*
 * Holds the UI theme state for the WinForms clients and applies it. Setting Theme first recolors
 * shared values (ThemeColors.PrimaryColor and the container and main screen backgrounds). It then
 * picks an Infragistics style library from ClientType and loads it from embedded resource bytes
 * into the StyleManager. ClientType must be assigned before Theme, because the setter loads no
 * library for any other client type, and it does nothing at all when the same theme is set again.
 * The appearance getters and the control and grid helpers read Theme, UseTheme and UseNewTheme
 * when they are called, so controls themed before a change keep their old look until they are
 * themed again. The profile section turns color strings into Color values and draws small square
 * or round swatch bitmaps from them.
 */
using TalriTia.Core.Utility.Data;
using TalriTia.Windows.Drawing;
using TalriTia.Windows.Forms;
using Infragistics.Win;
using Infragistics.Win.AppStyling;
using Infragistics.Win.AppStyling.Runtime;
using Infragistics.Win.FormattedLinkLabel;
using Infragistics.Win.Misc;
using Infragistics.Win.UltraWinEditors;
using Infragistics.Win.UltraWinGrid;
using Infragistics.Win.UltraWinToolbars;
using Elvetix.Contracts.Common.Response.Status;
using Elvetix.Core.Configuration.Settings;
using Elvetix.Core.Win.UI.Properties;
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;
using System.Globalization;
using System.IO;
using System.Windows.Forms;
using TalriTia.Infragistics.Win.UltraWinGrid;

namespace Elvetix.Core.Win.UI
{
    /// <summary>
    /// this will hold the Color Values for the zenneRix Win Forms
    /// </summary>
    public static class ZenneRixUiHelper
    {
        /// <summary>
        /// the font from the zenneRix Grid Style
        /// </summary>
        public const string FontName = "Segoe UI";
        /// <summary>
        /// the spacing to put between group by rows
        /// </summary>
        public const int GroupRowSpacing = 6;

        /// <summary>
        /// Starts as Undefined so that the first assignment of any real theme differs from it and
        /// runs the setter; assigning Undefined first does nothing.
        /// </summary>
        private static ThemeColor _themeColor = ThemeColor.Undefined;
        /// <summary>
        /// Cache behind LabelToolAppearance. It is built on first read and kept for the process,
        /// and later theme changes do not rebuild it.
        /// </summary>
        private static Infragistics.Win.Appearance _labelToolAppearance;

        //controls availability of Android features
        public static bool ShowAndroidFeatures = false;
        public static bool DisableTheme = false;
        public static ThemeColor DefaultTheme { get; set; } = ThemeColor.Blue_v8;

        //Global UI Colors
        /// <summary>
        /// to use this take it from the ZenneRixUiHelper
        /// </summary>
        public static System.Drawing.Color ContainerBackgroundColor { get; set; }
        public static System.Drawing.Color GridPrimaryColumnTextColor { get; set; } = Color.FromArgb(33, 133, 208);
        /// <summary>
        /// to use this take it from the ZenneRixUiHelper
        /// </summary>
        public static Color MainScreenBackgroundColor { get; set; }

        /// <summary>
        /// Success color to use for things like profiles
        /// </summary>
        public static readonly Color SuccessColor = System.Drawing.Color.FromArgb(135, 255, 135);
        /// <summary>
        /// Error color to use for things like profiles
        /// </summary>
        public static readonly Color ErrorColor = System.Drawing.Color.FromArgb(255, 174, 158);
        /// <summary>
        /// Warning color to use for things like profiles
        /// </summary>
        public static readonly Color WarningColor = System.Drawing.Color.FromArgb(255, 255, 141);
        /// <summary>
        /// Disabled color to use for things like profiles
        /// </summary>
        public static readonly Color DisabledColor = Color.Gray;

        /// <summary>
        /// Theme background color.
        /// </summary>
        private static readonly Color DefaultThemeBackgroundColor = Color.White;

        /// <summary>
        /// Use Theme for Desktop Client
        /// </summary>
        public static bool UseTheme
        {
            // Only the high-contrast choice turns theming off; Undefined and every named color
            // theme count as themed.
            get
            {
                return Theme != ThemeColor.UseHighContrast;
            }
        }

        public static bool IsLogisticsOs
        {
            get
            {
                return Theme == ThemeColor.LogisticsOs_v8;
            }
        }

        public static ThemeColor Theme
        {
            get
            {
                return _themeColor;
            }
            set
            {
                // Skipping equal values means setting the same theme again neither resets the
                // StyleManager nor reloads a library.
                if (_themeColor != value)
                {
                    _themeColor = value;

                    // This first switch sets shared colors only. PrimaryColor has to be in place
                    // before any appearance getter runs, because those getters copy its value into
                    // the object they build.
                    switch (_themeColor)
                    {
                        // High contrast uses the system control color for both backgrounds and
                        // leaves PrimaryColor at whatever value it already had.
                        case ThemeColor.UseHighContrast:
                            ContainerBackgroundColor = System.Drawing.SystemColors.Control;
                            MainScreenBackgroundColor = ContainerBackgroundColor;
                            break;
                        case ThemeColor.Light_Red:
                            ThemeColors.PrimaryColor = ThemeColors.Red;
                            ContainerBackgroundColor = DefaultThemeBackgroundColor;
                            MainScreenBackgroundColor = ContainerBackgroundColor;
                            break;
                        // The Red theme does not assign PrimaryColor, so it stays Red only if no
                        // other theme has replaced it since startup.
                        case ThemeColor.Red:
                            ContainerBackgroundColor = DefaultThemeBackgroundColor;
                            MainScreenBackgroundColor = ContainerBackgroundColor;
                            break;
                        case ThemeColor.Blue:
                            ThemeColors.PrimaryColor = ThemeColors.Blue;
                            ContainerBackgroundColor = DefaultThemeBackgroundColor;
                            MainScreenBackgroundColor = ContainerBackgroundColor;
                            break;
                        case ThemeColor.Dark:
                            ThemeColors.PrimaryColor = ThemeColors.Light_Black;
                            ContainerBackgroundColor = DefaultThemeBackgroundColor;
                            MainScreenBackgroundColor = ContainerBackgroundColor;
                            break;
                        case ThemeColor.Teal:
                            ThemeColors.PrimaryColor = ThemeColors.Teal;
                            ContainerBackgroundColor = DefaultThemeBackgroundColor;
                            MainScreenBackgroundColor = ContainerBackgroundColor;
                            break;
                        // LogisticsOs and Blue_v8 are the only cases that give the main screen its
                        // own light tint instead of the container white.
                        case ThemeColor.LogisticsOs_v8:
                            ThemeColors.PrimaryColor = ThemeColors.LogisticsOs_Blue;
                            ContainerBackgroundColor = DefaultThemeBackgroundColor;
                            MainScreenBackgroundColor = Color.FromArgb(246, 246, 249);
                            break;
                        // Undefined and any value not listed above land here and get the Blue_v8
                        // colors.
                        case ThemeColor.Blue_v8:
                        default:
                            ThemeColors.PrimaryColor = ThemeColors.Blue_v8;
                            ContainerBackgroundColor = DefaultThemeBackgroundColor;
                            MainScreenBackgroundColor = Color.FromArgb(248, 249, 251);
                            break;
                    }

                    // Library loading depends on ClientType being set beforehand. For Undefined or
                    // any other client type no library is loaded and only the colors above change.
                    switch (ClientType)
                    {
                        case ZenneRixClientType.DesktopClient:
                            LoadDefaultDesktopClientStyleLibrary();
                            break;
                        case ZenneRixClientType.ManagementConsole:
                            LoadManagementConsoleStyleLibrary();
                            break;

                    }
                }
            }
        }


        /// <summary>
        /// True for every theme except the old Red look and high contrast; for example Light_Red,
        /// Blue_v8 and Undefined all count as new.
        /// </summary>
        public static bool UseNewTheme
        {
            get
            {
                return Theme != ThemeColor.Red && Theme != ThemeColor.UseHighContrast;
            }
        }

        /// <summary>
        /// Read by the Theme setter. If it is assigned after Theme, no library is loaded, and
        /// setting the same theme again will not load one either, because the setter skips
        /// unchanged values.
        /// </summary>
        public static ZenneRixClientType ClientType = ZenneRixClientType.Undefined;


        #region Default values

        /// <summary>
        /// Together with IntraColor_TealDark this forms the vertical gradient of header rows under
        /// the old Red theme.
        /// </summary>
        public static Color IntraColor_TealLight
        {
            get
            {
                return Color.FromArgb(10, 141, 194);
            }
        }

        public static Color IntraColor_TealDark
        {
            get
            {
                return Color.FromArgb(0, 102, 131);
            }
        }

        /// <summary>
        /// Rebuilt from the current UI culture on every read, so it follows culture changes; for
        /// en-US it is "M/d/yyyy h:mm tt".
        /// </summary>
        public static string DefaultDateTimeFormat { get { return CultureInfo.CurrentUICulture.DateTimeFormat.ShortDatePattern + " " + CultureInfo.CurrentUICulture.DateTimeFormat.ShortTimePattern; } }


        /// <summary>
        /// Fixed palette for the themes. In this class PrimaryColor is the only field that changes,
        /// and only the Theme setter changes it.
        /// </summary>
        public static class ThemeColors
        {
            public static readonly Color ContentAreaColor = Color.White;
            #region New Theme
            public static readonly Color Red = Color.FromArgb(233, 65, 53);
            public static readonly Color Dark_Red = Color.FromArgb(220, 38, 24);
            public static readonly Color Blue = Color.FromArgb(43, 96, 153);
            public static readonly Color Dark_Blue = Color.FromArgb(10, 56, 104);
            public static readonly Color Teal = Color.FromArgb(34, 144, 144);
            public static readonly Color Dark_Teal = Color.FromArgb(12, 123, 123);

            #endregion
            /// <summary>
            /// Mutable on purpose: the Theme setter swaps it. The appearances built below read it
            /// at the time they are created. Declared after Red, whose value it starts with.
            /// </summary>
            public static Color PrimaryColor = Red;
            #region New Values
            public static readonly Color Blueish_v8 = Color.FromArgb(33, 133, 208);
            public static readonly Color Blue_v8 = Color.FromArgb(39, 66, 135);
            public static readonly Color DarkishBlue_v8 = Color.FromArgb(4, 67, 137);
            public static readonly Color Charcoal_v8 = Color.FromArgb(24, 26, 31);
            public static readonly Color Light_Black = Color.FromArgb(70, 70, 70);
            public static readonly Color Dark_Gray = Color.FromArgb(76, 76, 76);
            public static readonly Color Light_Gray = Color.FromArgb(134, 147, 152);
            public static readonly Color Light_Light_Gray = Color.FromArgb(233, 235, 236);
            public static readonly Color Off_White = Color.FromArgb(233, 235, 236);
            public static readonly Color White = Color.FromArgb(255, 255, 255);
            public static readonly Color Black = Color.FromArgb(0, 0, 0);
            public static readonly Color Green = Color.FromArgb(50, 184, 73);
            public static readonly Color Light_Green = Color.FromArgb(82, 201, 103);

            public static readonly Color LogisticsOs_Blue = Color.FromArgb(28, 33, 79);
            public static readonly Color LogisticsOs_LoaderBackground = Color.FromArgb(246, 246, 249);
            #endregion

            public static readonly Color RowAlternateBackColor = Color.FromArgb(240, 240, 240);

        }

        #endregion

        /// <summary>
        /// Gives ContainerBackgroundColor white before any theme is chosen, while
        /// MainScreenBackgroundColor stays Color.Empty until the Theme setter runs. Static field
        /// initializers such as DefaultThemeBackgroundColor run before this body, so the value is
        /// already set.
        /// </summary>
        static ZenneRixUiHelper()
        {
            ContainerBackgroundColor = DefaultThemeBackgroundColor;
        }


        #region Grid Helper methods
        /// <summary>
        /// this is here so we can control it in a single location for all of our grids
        /// </summary>
        /// <param name="grid"></param>
        public static void SetupGridSharedDisplayLayout(UltraGridBase grid)
        {
            // Hide keeps columns that appear later in the data source out of view unless a grid's
            // own layout shows them.
            grid.DisplayLayout.NewColumnLoadStyle = NewColumnLoadStyle.Hide;
            // One column scroll region and one row scroll region stop users from splitting the
            // grid into separate scroll panes.
            grid.DisplayLayout.MaxColScrollRegions = 1;
            grid.DisplayLayout.MaxRowScrollRegions = 1;
            // ScrollToLastItem stops scrolling once the last row is in view rather than leaving
            // blank space below it.
            grid.DisplayLayout.ScrollBounds = ScrollBounds.ScrollToLastItem;
            // Immediate moves the rows while the scroll thumb is being dragged.
            grid.DisplayLayout.ScrollStyle = ScrollStyle.Immediate;
        }
        #endregion

        #region Appearance Helpers

        /// <summary>
        /// Each read builds a new Appearance, so a caller can change the one it gets without
        /// affecting other controls.
        /// </summary>
        public static Infragistics.Win.Appearance NullTextAppearance
        {
            get
            {
                Infragistics.Win.Appearance a = new Infragistics.Win.Appearance();
                a.ForeColor = Color.Gray;
                a.TextHAlign = Infragistics.Win.HAlign.Left;
                return a;
            }
        }

        /// <summary>
        /// this appearance is here to help for when a grid cell editor is being used
        /// </summary>
        public static Infragistics.Win.Appearance TextEditorEditApperance
        {
            // Reads PrimaryColor at call time, so an editor set up before a theme change keeps the
            // earlier border color.
            get
            {
                Infragistics.Win.Appearance a = new Infragistics.Win.Appearance();
                a.BorderColor = ThemeColors.PrimaryColor;
                return a;
            }
        }

        public static Infragistics.Win.Appearance TextBoxErrorAppearance
        {
            get
            {
                // Same colors as ErrorAppearanceBase (pink fill, dark red border) under a
                // different key, and a new object on each read.
                Infragistics.Win.Appearance a = new Infragistics.Win.Appearance("ErrorAppearance");
                a.BackColor = ErrorColor;
                a.BorderColor = Color.FromArgb(209, 0, 0);
                return a;
            }
        }

        public static Infragistics.Win.Appearance ErrorAppearanceBase
        {
            get
            {
                Infragistics.Win.Appearance a = new Infragistics.Win.Appearance("ErrorAppearanceBase");
                a.BackColor = ErrorColor;
                a.BorderColor = Color.FromArgb(209, 0, 0);
                return a;
            }
        }

        public static Infragistics.Win.Appearance SuccessAppearanceBase
        {
            get
            {
                // A fresh object per read, like the other base appearances, filled with
                // SuccessColor.
                Infragistics.Win.Appearance a = new Infragistics.Win.Appearance("SuccessAppearanceBase");
                a.BackColor = SuccessColor;
                return a;
            }
        }

        public static Infragistics.Win.Appearance WarningAppearanceBase
        {
            get
            {
                Infragistics.Win.Appearance a = new Infragistics.Win.Appearance("WarningAppearanceBase");
                a.BackColor = WarningColor;
                return a;
            }
        }

        public static Infragistics.Win.Appearance LabelToolAppearance
        {
            get
            {
                // Built once. UseTheme is checked only on this first read, so the colors reflect
                // whichever theme was active at that moment.
                if (_labelToolAppearance == null)
                {
                    _labelToolAppearance = new Infragistics.Win.Appearance("LabelToolAppearance");

                    // High contrast uses the inactive caption system colors; any themed state uses
                    // dark gray with white text.
                    if (!UseTheme)
                    {
                        _labelToolAppearance.BackColor = SystemColors.InactiveCaption;
                        _labelToolAppearance.ForeColor = SystemColors.InactiveCaptionText;
                    }
                    else
                    {
                        _labelToolAppearance.BackColor = ThemeColors.Dark_Gray;
                        _labelToolAppearance.ForeColor = ThemeColors.White;
                    }

                    // Bold applies in both branches.
                    _labelToolAppearance.FontData.Bold = DefaultableBoolean.True;
                }

                return _labelToolAppearance;
            }
        }
        #endregion

        #region Style Library Helpers

        /// <summary>
        /// Loads the default style library.
        /// </summary>
        public static void LoadDefaultStyleLibrary()
        {
            // Loads a single generic bundled library that does not depend on Theme or ClientType.
            LoadStyleLibrary(Properties.Resources.ZenneRixStyleLibrary);
        }

        /// <summary>
        /// Loads the default style library for the Desktop Client.
        /// </summary>
        public static void LoadDefaultDesktopClientStyleLibrary()
        {
            // Each named theme has its own library, and high contrast clears styling so that
            // system colors show. Undefined and any other value fall back to the Light_Red
            // library.
            switch (Theme)
            {
                case ThemeColor.UseHighContrast:
                    ClearStyleLibrary();
                    break;
                case ThemeColor.Light_Red:
                    LoadDesktopClientStyleLibrary_Red();
                    break;
                case ThemeColor.Red:
                    LoadOldDesktopClientStyleLibrary();
                    break;
                case ThemeColor.Blue:
                    LoadDesktopClientStyleLibrary_Blue();
                    break;
                case ThemeColor.Dark:
                    LoadDesktopClientStyleLibrary_Dark();
                    break;
                case ThemeColor.Teal:
                    LoadDesktopClientStyleLibrary_Teal();
                    break;
                case ThemeColor.Blue_v8:
                    LoadDesktopClientStyleLibrary_v8_Blue();
                    break;
                case ThemeColor.LogisticsOs_v8:
                    LoadDesktopClientStyleLibrary_LogisticsOS();
                    break;
                default:
                    LoadDesktopClientStyleLibrary_Red();
                    break;
            }
        }

        /// <summary>
        /// Loads the default style library for the Management Console
        /// </summary>
        public static void LoadManagementConsoleStyleLibrary()
        {
            // Only high contrast and the old Red look differ here; every other theme, including
            // Blue_v8 and LogisticsOs_v8, gets the new console library.
            switch (Theme)
            {
                case ThemeColor.UseHighContrast:
                    ClearStyleLibrary();
                    break;
                case ThemeColor.Light_Red:
                    LoadNewManagementConsoleStyleLibrary();
                    break;
                case ThemeColor.Red:
                    LoadOldManagementConsoleStyleLibrary();
                    break;
                default:
                    LoadNewManagementConsoleStyleLibrary();
                    break;
            }
        }

        /// <summary>
        /// Loads the old default desktop client style library.
        /// </summary>
        public static void LoadOldDesktopClientStyleLibrary()
        {
            LoadStyleLibrary(Properties.Resources.ZenneRixDesktopStyleLibrary);
        }

        /// <summary>
        /// Loads the default red style library for the Desktop Client.
        /// </summary>
        public static void LoadDesktopClientStyleLibrary_Red()
        {
            LoadStyleLibrary(Properties.SharedResources.ElriNorStyle_Red);
        }

        /// <summary>
        /// Loads the default blue style library for the Desktop Client.
        /// </summary>
        public static void LoadDesktopClientStyleLibrary_Blue()
        {
            LoadStyleLibrary(Properties.SharedResources.ElriNorStyle_Blue);
        }

        /// <summary>
        /// Loads the Dark style library for the Desktop Client.
        /// </summary>
        public static void LoadDesktopClientStyleLibrary_Dark()
        {
            LoadStyleLibrary(Properties.SharedResources.ElriNorStyle_Dark);
        }

        /// <summary>
        /// Loads the Teal style library for the Desktop Client.
        /// </summary>
        public static void LoadDesktopClientStyleLibrary_Teal()
        {
            LoadStyleLibrary(Properties.SharedResources.ElriNorStyle_Teal);
        }

        /// <summary>
        /// Loads the v8 default blue style library for the Desktop Client.
        /// </summary>
        public static void LoadDesktopClientStyleLibrary_v8_Blue()
        {
            LoadStyleLibrary(Properties.SharedResources.ElriNorStyle_v8_Blue);
        }

        /// <summary>
        /// Loads the LogisticsOS style library for the Desktop Client.
        /// </summary>
        public static void LoadDesktopClientStyleLibrary_LogisticsOS()
        {
            LoadStyleLibrary(Properties.SharedResources.ElriNorStyle_LogisticsOS);
        }

        /// <summary>
        /// Loads the special Screen Designer style library for the Desktop Client.
        /// </summary>
        public static void LoadScreenDesignerModeStyleLibrary()
        {
            LoadStyleLibrary(Properties.Resources.ZenneRixDesktopClient_ScreenDesignerStyle);
        }

        /// <summary>
        /// Loads the old style library for the Management Console.
        /// </summary>
        public static void LoadOldManagementConsoleStyleLibrary()
        {
            LoadStyleLibrary(Properties.SharedResources.ZenneRixManagementConsoleStyleLibrary);
        }

        /// <summary>
        /// Loads the new style library for the Management Console.
        /// </summary>
        public static void LoadNewManagementConsoleStyleLibrary()
        {
            LoadStyleLibrary(Properties.SharedResources.ZenneRixManagementConsoleStyle_New);
        }

        /// <summary>
        /// Loads the blue style library which is classically how the apps looked by default
        /// </summary>
        public static void LoadAltStyle1()
        {
            LoadStyleLibrary(Properties.SharedResources.ZenneRixFlatBasicTheme);
        }

        /// <summary>
        /// Loads an embedded style library into the Infragistics Style Manager and applies the styling of the loaded library to the application.
        /// </summary>
        /// <param name="styleLibraryData">The bytes of the style library.</param>
        private static void LoadStyleLibrary(byte[] styleLibraryData)
        {
            // Reset the Style Manager to its default values.
            StyleManager.Reset(null);

            // Read the loaded Branding settings' style library data byte array as a memory stream, then load
            // the memory stream into an ApplicationStyleLibrary object instance. This method of loading the
            // style library preserves the style library data.
            using (MemoryStream memoryStream = new MemoryStream(styleLibraryData))
            {
                // Each call creates a new library object, read from the resource bytes through a
                // stream that is disposed once the StyleManager has been updated.
                ApplicationStyleLibrary bundledStyleLibrary = new ApplicationStyleLibrary();

                // A null byte array already fails in the MemoryStream constructor with
                // ArgumentNullException. Because the StyleManager was reset first, the application
                // is then left with default styling.
                bundledStyleLibrary.Load(memoryStream);

                // Update the default style library to reference the loaded style library.
                bundledStyleLibrary.UpdateStyleManager();
            }
        }

        /// <summary>
        /// set the default font in the style library for the application
        /// </summary>
        /// <param name="styleLibrary"></param>
        /// <param name="defaultFont"></param>
        private static void SetStyleLibraryDefaultFont(ApplicationStyleLibrary styleLibrary, string defaultFont)
        {
            StyleSetSettings styleSet = null;

            if (styleLibrary.StyleSets.Count > 0 && styleLibrary.DefaultStyleSet != null)
            {
                styleSet = styleLibrary.StyleSets[styleLibrary.DefaultStyleSet];
            }

            if (styleSet == null)
            {
                styleSet = styleLibrary.StyleSets.Add("Default");
                styleLibrary.DefaultStyleSet = styleSet.Key;
            }

            StyleSettings baseStyle = styleSet.RoleStyles.GetStyle("Base", true);
            AppearanceSettings baseAppearance = baseStyle.States.Exists(RoleState.Normal) ? baseStyle.States[RoleState.Normal] : baseStyle.States.Add(RoleState.Normal);

            baseAppearance.Appearance.FontData.Name = defaultFont;
        }

        /// <summary>
        /// Called for high contrast. After the reset no loaded library colors apply on top of the
        /// controls' own system colors.
        /// </summary>
        public static void ClearStyleLibrary()
        {
            StyleManager.Reset();
        }

        public static void SetNullTextAppearance(System.Windows.Forms.Control parentControl)
        {
            UltraTextEditor temp = new UltraTextEditor();
            // Each editor gets its own Appearance, because the NullTextAppearance getter builds a
            // new one on every read.
            foreach (TextEditorControlBase text in parentControl.FindControlsOfType<TextEditorControlBase>(true))
            {
                text.NullTextAppearance = NullTextAppearance;
            }
        }

        public static System.Drawing.Image SelectImage(System.Drawing.Image themeImage, System.Drawing.Image highContrastImage)
        {
            // Prefers the themed image when theming is on and the high-contrast image otherwise,
            // and falls back to the other image when the preferred one is null. If both are null,
            // the result is null.
            if (UseTheme)
            {
                return themeImage ?? highContrastImage;
            }
            return highContrastImage ?? themeImage;
        }

        public static void ApplyControlTheme(this ToolBase tool)
        {
            // Only label tools change, and only under high contrast. Both the small and the large
            // menu appearance point to the one cached LabelToolAppearance instance.
            LabelTool label = tool as LabelTool;
            if (label != null && UseTheme == false)
            {
                label.SharedProps.AppearancesSmall.AppearanceOnMenu = LabelToolAppearance;
                label.SharedProps.AppearancesLarge.AppearanceOnMenu = LabelToolAppearance;
            }
        }

        /// <summary>
        /// A null array throws at the foreach. Each element is passed to the Control overload
        /// below, so a null element throws when its BackColor is set.
        /// </summary>
        public static void ApplyControlTheme(params Control[] controls)
        {
            foreach (Control ctl in controls)
            {
                ApplyControlTheme(ctl);
            }
        }

        public static void ApplyControlTheme(this Control ctl)
        {
            // The background is set for every control in every theme. Under high contrast the
            // Theme setter has made this SystemColors.Control.
            ctl.BackColor = ContainerBackgroundColor;

            if (!UseTheme)
            {
                // Resetting the panel appearance's back colors removes any explicit fill, so it no
                // longer covers the BackColor set above.
                if (ctl is UltraPanel)
                {
                    UltraPanel panel = (UltraPanel)ctl;
                    panel.Appearance.ResetBackColor();
                    panel.Appearance.ResetBackColor2();
                }
                else if (ctl is UltraGrid)
                {
                    UltraGrid grid = (UltraGrid)ctl;
                    // Selected appearances are switched on and the system highlight pair is
                    // applied to selected cells, active rows and selected rows, so selection stays
                    // visible with high-contrast system colors.
                    grid.DisplayLayout.Override.SelectedAppearancesEnabled = DefaultableBoolean.True;
                    grid.DisplayLayout.Override.SelectedCellAppearance.BackColor = SystemColors.Highlight;
                    grid.DisplayLayout.Override.SelectedCellAppearance.ForeColor = SystemColors.HighlightText;
                    grid.DisplayLayout.Override.ActiveRowAppearance.BackColor = SystemColors.Highlight;
                    grid.DisplayLayout.Override.ActiveRowAppearance.ForeColor = SystemColors.HighlightText;
                    grid.DisplayLayout.Override.SelectedRowAppearance.BackColor = SystemColors.Highlight;
                    grid.DisplayLayout.Override.SelectedRowAppearance.ForeColor = SystemColors.HighlightText;
                    grid.DisplayLayout.DefaultSelectedBackColor = SystemColors.Highlight;
                    grid.DisplayLayout.DefaultSelectedForeColor = SystemColors.HighlightText;
                }
                else if (ctl is UltraFormattedLinkLabel)
                {
                    ((UltraFormattedLinkLabel)ctl).LinkAppearance.ForeColor = SystemColors.HotTrack;
                }
            }
        }

        public static void ApplyCellUrlTheme(UltraGrid grid)
        {
            // High contrast refuses to replace an existing DrawFilter and throws
            // NotSupportedException. The new themes overwrite any filter already on the grid, and
            // the old Red theme leaves the grid untouched.
            if (!UseTheme)
            {
                if (grid.DrawFilter != null)
                {
                    throw new NotSupportedException("You cannot have more than one drawfilter on a grid at the same time.");
                }

                grid.DrawFilter = new UrlCellStyleDrawFilter();
            }
            else if (UseNewTheme == true)
            {
                grid.DrawFilter = new SelectedUrlDrawFilter();
            }
        }


        #endregion

        #region Profile Stuff

        /// <summary>
        /// this will get a color
        /// if it starts with a # it uses that to get the color
        /// otherwise it will validate that the color is a valid rgb
        /// </summary>
        /// <param name="color"></param>
        /// <returns></returns>
        public static Color? ConvertStringToColor(string color, Color? defaultValue = null)
        {
            // Null or empty text returns defaultValue, which is null unless the caller passes
            // something else.
            if (string.IsNullOrEmpty(color))
            {
                return defaultValue;
            }

            // Text starting with "#" goes to ColorTranslator.FromHtml; for example "#2185D0" gives
            // (33,133,208). Text it cannot parse throws, and defaultValue is returned instead.
            if (color.StartsWith("#"))
            {
                try
                {
                    return ColorTranslator.FromHtml(color);
                }
                catch
                {
                    return defaultValue;
                }
            }
            else
            {
                // Color.Empty is passed as the fallback and tested right after, so the name checks
                // below run only when this call yields Empty.
                Color newColor = color.GetColorFromRGB(Color.Empty);
                if (newColor == Color.Empty)
                {
                    //we don't have a valid rgb value.. so lets try some colors
                    if (string.Equals(color, "red", StringComparison.OrdinalIgnoreCase))
                    {
                        newColor = Color.FromArgb(255, 58, 88);
                    }
                    else if (string.Equals(color, "blue", StringComparison.OrdinalIgnoreCase))
                    {
                        newColor = Color.FromArgb(43, 163, 255);
                    }
                    else if (string.Equals(color, "green", StringComparison.OrdinalIgnoreCase))
                    {
                        newColor = Color.FromArgb(61, 255, 83);
                    }
                    else if (string.Equals(color, "purple", StringComparison.OrdinalIgnoreCase))
                    {
                        newColor = Color.FromArgb(224, 50, 255);
                    }
                    else if (string.Equals(color, "teal", StringComparison.OrdinalIgnoreCase))
                    {
                        newColor = Color.FromArgb(0, 128, 128);
                    }
                    else if (string.Equals(color, "orange", StringComparison.OrdinalIgnoreCase))
                    {
                        newColor = Color.FromArgb(255, 160, 66);
                    }
                    else if (string.Equals(color, "lightblue", StringComparison.OrdinalIgnoreCase))
                    {
                        newColor = Color.FromArgb(107, 255, 230);
                    }
                    else if (string.Equals(color, "yellow", StringComparison.OrdinalIgnoreCase))
                    {
                        newColor = Color.FromArgb(255, 246, 93);
                    }

                    if (newColor == Color.Empty)
                    {
                        // Any other text goes to GetColorFromName, with Black as its fallback.
                        newColor = color.GetColorFromName(Color.Black);
                    }
                }
                // defaultValue is returned only when every step above left the color Empty.
                if (newColor == Color.Empty)
                {
                    return defaultValue;
                }
                return newColor;
            }
        }

        public static Image GetIntraProfileImage(string color, Size dimensions, Color borderColor, int borderWidth, Padding margin)
        {

            // Because Color.Empty is the default, the result is never null and .Value below always
            // has a value. Empty here means the text gave no color, so no image is made.
            Color? colorValue = ZenneRixUiHelper.ConvertStringToColor(color, Color.Empty);

            if (colorValue == Color.Empty)
            {
                return null;
            }

            // A new bitmap is returned on every call, so the caller owns it and should dispose it.
            Bitmap bitmap = new Bitmap(dimensions.Width, dimensions.Height, PixelFormat.Format32bppArgb);

            // Margins shrink the painted area. For example, 16x16 with 4 on every side gives an
            // 8x8 square at (4,4).
            Rectangle rect = new Rectangle(margin.Left, margin.Top, dimensions.Width - margin.Horizontal, dimensions.Height - margin.Vertical);

            using (Graphics g = Graphics.FromImage(bitmap))
            {
                // Clearing to transparent keeps the margin area see-through in the 32bpp ARGB
                // bitmap.
                g.Clear(Color.Transparent);

                using (System.Drawing.Brush b = new SolidBrush(colorValue.Value))
                {
                    g.FillRectangle(b, rect);
                }

                // A border is drawn only for a visible color with a positive width. Inset
                // alignment keeps the pen inside rect, so the stroke does not spill into the
                // margin.
                if (borderColor != Color.Empty && borderColor != Color.Transparent && borderWidth > 0)
                {
                    using (System.Drawing.Pen p = new Pen(borderColor, borderWidth))
                    {
                        p.Alignment = PenAlignment.Inset;
                        g.DrawRectangle(p, rect);
                    }
                }
            }
            return bitmap;
        }


        public static Image GetIntraStatusImage(string color, Size dimensions, Color borderColor, int borderWidth, Padding margin)
        {

            // Same conversion and Empty check as GetIntraProfileImage; only the shape drawn
            // differs.
            Color? colorValue = ZenneRixUiHelper.ConvertStringToColor(color, Color.Empty);

            if (colorValue == Color.Empty)
            {
                return null;
            }

            Bitmap bitmap = new Bitmap(dimensions.Width, dimensions.Height, PixelFormat.Format32bppArgb);

            Rectangle rect = new Rectangle(margin.Left, margin.Top, dimensions.Width - margin.Horizontal, dimensions.Height - margin.Vertical);

            using (Graphics g = Graphics.FromImage(bitmap))
            {
                g.Clear(Color.Transparent);
                // HighQuality turns on anti-aliasing so the circle's edge is smooth; the square
                // version draws without it.
                g.SmoothingMode = SmoothingMode.HighQuality;

                using (System.Drawing.Brush b = new SolidBrush(colorValue.Value))
                {
                    // The ellipse fills rect, so a square rect gives a circle.
                    g.FillEllipse(b, rect);
                }

                if (borderColor != Color.Empty && borderColor != Color.Transparent && borderWidth > 0)
                {
                    using (System.Drawing.Pen p = new Pen(borderColor, borderWidth))
                    {
                        p.Alignment = PenAlignment.Inset;
                        g.DrawEllipse(p, rect);
                    }
                }
            }
            return bitmap;
        }

        /// <summary>
        /// this is just for profiles
        /// </summary>
        /// <param name="color"></param>
        /// <returns></returns>
        public static Image GetSmallStatusImage(string color, Color borderColor)
        {
            // Unlike the two image builders, this returns null for null or empty text before the
            // converter is called.
            if (string.IsNullOrEmpty(color))
            {
                return null;
            }

            // An empty border color means none was given, and a dark gray (81,81,81) is used
            // instead.
            if (borderColor == Color.Empty)
            {
                borderColor = Color.FromArgb(81, 81, 81);
            }
            // Fixed 16x16 icon with 4px margins. The dot is therefore an 8x8 circle at (4,4) with
            // a 1px inset border.
            return GetIntraStatusImage(color, new Size(16, 16), borderColor, 1, new Padding(4, 4, 4, 4));
        }
        #endregion

        /// <summary>
        /// Returns true if touch is supported
        /// </summary>
        public static bool IsTouchSupported
        {
            get { return InputHelper.IsTouchEnabled; }
        }
        public static void SetHeaderRowAppearance(UltraGridRow row)
        {
            // There are three looks: the new themes use dark gray with white text, the old Red
            // theme uses a vertical teal gradient with a black border, and high contrast uses the
            // inactive caption system colors.
            if (UseTheme)
            {
                if (UseNewTheme)
                {
                    // Disabled colors are set alongside the normal ones because the row is
                    // disabled at the end, and the grid then draws it with its disabled
                    // appearance.
                    row.Appearance.BackColor = ZenneRixUiHelper.ThemeColors.Dark_Gray;
                    row.Appearance.ForeColor = Color.White;
                    row.Appearance.ForeColorDisabled = Color.White;
                    row.CellAppearance.ForeColorDisabled = Color.White;
                    row.Appearance.BackColorDisabled = ZenneRixUiHelper.ThemeColors.Dark_Gray;
                    row.CellAppearance.BackColorDisabled = ZenneRixUiHelper.ThemeColors.Dark_Gray;
                }
                else
                {
                    row.Appearance.BackColor = IntraColor_TealLight;
                    row.Appearance.BackColor2 = IntraColor_TealDark;
                    row.Appearance.BackGradientStyle = GradientStyle.Vertical;
                    row.CellAppearance.ForeColorDisabled = Color.White;
                    row.Appearance.BorderColor = Color.Black;
                    row.Appearance.ForeColor = Color.White;
                    row.Appearance.ForeColorDisabled = Color.White;
                }
            }
            else
            {
                row.CellAppearance.ForeColorDisabled = SystemColors.InactiveCaptionText;
                row.CellAppearance.BackColorDisabled = SystemColors.InactiveCaption;

            }
            // Bold, centered text applies in every branch.
            row.Appearance.FontData.Bold = DefaultableBoolean.True;
            row.Appearance.TextHAlign = Infragistics.Win.HAlign.Center;
            // A disabled row cannot be activated or edited. That is why each branch supplies
            // disabled colors, so the header keeps its intended look.
            row.Activation = Activation.Disabled;
        }
    }
}
