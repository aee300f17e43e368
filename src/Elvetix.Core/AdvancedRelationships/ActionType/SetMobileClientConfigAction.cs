using Elvetix.Core.Vars;
using Elvetix.Core.AdvancedRelationships.Mobile;
using Elvetix.Core.Configuration.Settings;

namespace Elvetix.Core.AdvancedRelationships.ActionType
{
    /// <summary>
    /// Sets a mobile setting keyed by ZenneRixMobileSettingKeys.
    /// </summary>
    [AdvRelAction(AdvRelsActionType.SetElvetixMobileSetting, "Set Mobile Setting", "This will set a Mobile Configuration Setting.")]
    [MobileAdvRelAction(AdvRelsMobileScreenContexts.Any)]
    public class SetMobileClientConfigAction : SetConfigAction<ZenneRixMobileSettingKeys>
    {
    }
}
