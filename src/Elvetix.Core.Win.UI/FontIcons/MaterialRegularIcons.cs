/*
 * Glyph constants for a regular-style icon font, compiled into callers as consts.
 */
namespace Elvetix.Core.Win.UI.FontIcons
{
    public static class MaterialRegularIcons
    {
        public const char mar_flag = '\ue153';
        public const char mar_place = '\ue55f';
    }
}
