/*
 * Generic base for actions that set a configuration setting whose key comes from an enum type. The
 * key is kept in Misc1 and a token-bearing value in Misc2, and subclasses choose the enum type.
 * GetSettingValue resolves the tokens once and caches the result in a private field.
 */
using Elvetix.Core.Vars;
using Elvetix.Core.AdvancedRelationships.Desktop;
using Elvetix.Core.ObjectSerializer;
using System;
using Elvetix.Core.Configuration.Settings;

namespace Elvetix.Core.AdvancedRelationships.ActionType
{
    [SerializableObject]
    public abstract class SetConfigAction<TSettingType> : AdvRelAction
        where TSettingType : struct, IConvertible, IComparable, IFormattable
    {
        private string _settingValue;

        #region Properties
        [SerializableProperty]
        public ElvetixField<TSettingType> SettingID
        {
            // An empty slot reads back as null instead of a field built from empty text.
            get { return string.IsNullOrEmpty(this.Misc1) ? null : new ElvetixField<TSettingType>(this.Misc1); }
            set { this.Misc1 = value.ToStringKey(); }
        }

        [SerializableProperty]
        public string SettingValue
        {
            get { return this.Misc2; }
            set { this.Misc2 = value; }
        }
        #endregion

        #region Methods
        public string GetSettingValue()
        {
            // The cache is never cleared, so a resolved value is reused for the life of the
            // object. A null result is not cached and is resolved again on the next call.
            if (_settingValue == null)
            {
                _settingValue = ActionList.ReplaceTokens(this, this.SettingValue);
            }
            return _settingValue;
        }
        #endregion
    }
}
