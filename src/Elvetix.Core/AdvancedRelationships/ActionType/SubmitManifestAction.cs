/*
 * Declares a manifest-submission action marked NoUi, with no settings beyond AdvRelAction, offered
 * on desktop and mobile manifest screens.
 */
using Elvetix.Core.ObjectSerializer;

namespace Elvetix.Core.AdvancedRelationships.ActionType
{
    [AdvRelAction(AdvRelsActionType.SubmitManifest, "Submit Manifest", "This will submit the manifest.", NoUi = true)]
	[DesktopAdvRelAction(Desktop.AdvRelsDesktopScreenContexts.ManifestScreens)]
	[MobileAdvRelAction(Mobile.AdvRelsMobileScreenContexts.ManifestScreens)]
    [SerializableObject]
    public class SubmitManifestAction : AdvRelAction
    {
    }
}
