/*
 * Holds the icon keys used across the UI as string constants, plus one shared colour for delete
 * actions. Each key is brace-wrapped text made of a prefix and an icon name. Callers pass these
 * strings on, and nothing in this class resolves or checks them. Two names can share the same key,
 * yet each is its own constant, so changing one value does not change the other.
 */
using System.Drawing;

namespace Elvetix.Core.Win.UI
{
    public static class ThemeIcons
    {
        public const string ReceiveVerify = "{far-clipboard-check}";
        public const string SortScreen = "{mao-assignment}";
        public const string ToDoScreen = "{fas-clipboard-list}";
        public const string ScreenLayouts = "{far-table-layout}";
        public const string SingleSort = "{mao-done}";
        public const string MultiSort = "{mao-done-all}";
        public const string PrintLabel = "{fas-print}";
        public const string Report = "{fas-file-lines}";
        public const string Search = "{fas-magnifying-glass}";

        public const string Flags = "{mar-flag}";
        public const string People = "{ion-android-people}";
        public const string Places = "{mar-place}";
        public const string OpenFolder = "{far-folder-open}";
        public const string Save = "{fas-floppy-disk}";

        public const string VarUnlocked = "{fas-unlock}";
        public const string VarLocked = "{fas-lock}";
        public const string VarAutoAdd = "{mao-add-circle}";
        /// <summary>
        /// Same value as HistoryVariable, so both names give the same icon, but a change to one
        /// does not carry over to the other.
        /// </summary>
        public const string HistoryVars = "{mao-event-note}";
        public const string ScanHistory = "{fas-history}";
        public const string FullScreen = "{far-expand-arrows}";
        public const string SignOut = "{fas-sign-out}";

        public const string DeleteItem = "{fal-times}";

        /// <summary>
        /// Red 220, green 38, blue 24 at full opacity, since the three-argument FromArgb sets alpha
        /// to 255. Unlike the strings, this is a static field rather than a constant, so it is
        /// built when the class is first used.
        /// </summary>
        public static Color DeleteItemColor = Color.FromArgb(220, 38, 24);

        public const string Signature = "{far-signature}";
        public const string PhotoScreen = "{fas-camera}";
        public const string FileAttachments = "{far-paperclip}";

        public const string CloseApp = "{fas-window-close}";
        public const string PreferencesScreen = "{fas-wrench}";
        public const string ClearAll = "{fas-trash}";
        public const string ScreenDesigner = "{mao-dashboard}";
        public const string OpenIntraWeb = "{mao-open-in-browser}";
        public const string RestoreLayout = "{mao-restore}";
        public const string ManageLayouts = "{fas-cog}";

        public const string ExternalCarriers = "{fas-truck}";

        public const string HistoryVariable = "{mao-event-note}";
        public const string ItemVariable = "{mao-inventory-2}";
    } // class ThemeIcons
} // namespace Intra.Core.Win.UI
