/*
 * Mobile action for manifest screens that opens one of the listed screens. The chosen screen is
 * stored as the enum's integer in Misc1.
 */
using Elvetix.Core.AdvancedRelationships.Mobile;
using Elvetix.Core.ObjectSerializer;
using System;

namespace Elvetix.Core.AdvancedRelationships.ActionType
{
    [AdvRelAction(AdvRelsActionType.ShowMobileScreen, "Open Screen", "This will open the specified screen.")]
    [MobileAdvRelAction(AdvRelsMobileScreenContexts.ManifestScreens)]
    [SerializableObject]
    public class ShowMobileScreenAction : AdvRelAction
    {
        public enum MobileScreen
        {
            None,
            ItemVar,
            Signature
        }

        [SerializableProperty]
        public MobileScreen Screen
        {
            get
            {
                var str = Misc1;
                if (string.IsNullOrEmpty(str))
                    return MobileScreen.None;
                // The stored text is read as a number, so "2" gives Signature. The cast does not
                // check the range, so an undefined number yields an unnamed value, and non-numeric
                // text throws.
                return (MobileScreen)Convert.ToInt32(str);
            }
            set { this.Misc1 = ((int)value).ToString(); }
        }
    }
}
