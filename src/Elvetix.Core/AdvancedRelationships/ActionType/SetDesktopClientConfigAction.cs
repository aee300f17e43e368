/*
 * Desktop action that sets a client configuration setting keyed by ClientSettingsKey. Storage and
 * token resolution come from SetConfigAction.
 */
using Elvetix.Core.Vars;
using Elvetix.Core.AdvancedRelationships.Desktop;
using Elvetix.Core.Configuration.Settings;

namespace Elvetix.Core.AdvancedRelationships.ActionType
{
    [AdvRelAction(AdvRelsActionType.SetDesktopClientConfigSetting, "Set Client Configuration Setting", "This will set a Client Configuration Setting.")]
    [DesktopAdvRelAction(AdvRelsDesktopScreenContexts.Any)]
    public class SetDesktopClientConfigAction : SetConfigAction<ClientSettingsKey>
    {
        /// <summary>
        /// Another name for SettingID; both read and write the same Misc1 slot.
        /// </summary>
        public ElvetixField<ClientSettingsKey> SettingKey
        {
            get { return this.SettingID; }
            set { this.SettingID = value; }
        }
    }
}
