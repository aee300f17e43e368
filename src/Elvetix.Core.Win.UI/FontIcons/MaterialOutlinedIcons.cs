/*
 * Character constants for icon-font glyphs that must be drawn in the matching font to show as
 * icons. Because they are const, callers compile the values in, so changing a value means
 * rebuilding those callers.
 */
namespace Elvetix.Core.Win.UI.FontIcons
{
    public static class MaterialOutlinedIcons
    {
        public const char mao_assignment = '\ue85d';
        public const char mao_done = '\ue876';
        public const char mao_done_all = '\ue877';
        public const char mao_add_circle = '\ue148';
        public const char mao_dashboard = '\ue871';
        public const char mao_open_in_browser = '\ue89d';
        public const char mao_restore = '\ue8b3';
        public const char mao_event_note = '\ue616';
        public const char mao_inventory_2 = '\ue1a1';
    }
}
