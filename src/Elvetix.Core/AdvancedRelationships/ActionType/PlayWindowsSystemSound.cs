/*
 * Action for manifest screens that plays one of the standard Windows system sounds. The choice is
 * kept by name in Misc1. When played, that name is looked up by reflection as a public static
 * property of System.Media.SystemSounds.
 */
using Elvetix.Core.AdvancedRelationships.Desktop;
using Elvetix.Core.ObjectSerializer;
using Elvetix.Core.Utilities;
using System.Media;

namespace Elvetix.Core.AdvancedRelationships.ActionType
{
    [AdvRelAction(AdvRelsActionType.PlayWindowsSystemSound, "Play Windows System Sound", "This will play one of Windows' System Sounds")]
    [DesktopAdvRelAction(AdvRelsDesktopScreenContexts.ManifestScreens)]
    [SerializableObject]
    public class PlayWindowsSystemSound : AdvRelAction
    {
        public PlayWindowsSystemSound()
        {
            SystemSound = SystemSound.None;
        }

        [SerializableProperty]
        public SystemSound SystemSound
        {
            get { return (SystemSound)EnumEx.Parse(typeof(SystemSound), Misc1, SystemSound.None); }
            set { Misc1 = value.ToString(); }
        }

        public override string ToString()
        {
            return "Play System Sound: " + this.SystemSound.ToString();
        }

        public bool PlaySound()
        {
            // The member's name must match a SystemSounds property such as Beep or Asterisk. None
            // matches no property, so nothing plays.
            var prop = (typeof(SystemSounds)).GetProperty(SystemSound.ToString(), System.Reflection.BindingFlags.Static | System.Reflection.BindingFlags.Public | System.Reflection.BindingFlags.GetProperty);
            if (prop != null)
            {
                ((System.Media.SystemSound)prop.GetGetMethod().Invoke(null, null)).Play();
                // Returns true only when a matching sound was found and played. False means the
                // name matched no system sound.
                return true;
            }
            return false;
        }
    }
}
