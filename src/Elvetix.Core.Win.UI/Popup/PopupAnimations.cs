/*
 * Combinable popup animation flags, with directions in the low bits and styles higher up, for
 * example Slide | LeftToRight = 0x00040001.
 */
using System;

namespace Elvetix.Core.Win.UI.Popup
{
    [Flags]
    public enum PopupAnimations : int
    {
        None = 0,
        LeftToRight = 0x00000001,
        RightToLeft = 0x00000002,
        TopToBottom = 0x00000004,
        BottomToTop = 0x00000008,
        Center = 0x00000010,
        Slide = 0x00040000,
        Blend = 0x00080000,
        Roll = 0x00100000,
        SystemDefault = 0x00200000,
    }
}
