/*
 * Maps kiosk print agent client settings for one profile from a DataTable onto typed properties,
 * each reading and writing the inherited indexer under a KioskPrintAgentSettingsKey value. The
 * column names come from the ClientConfig schema enum. Unlike GlobalSettings, these properties
 * carry no Setting or DefaultSettingValue attributes, only a ZenneRixSetting description.
 */
using Elvetix.Core.Configuration.Providers;
using System.Configuration;
using System.Data;
using ColumnName = Elvetix.Core.ZenneRixDbSchema.Tables.ClientConfig.Cols;

namespace Elvetix.Core.Configuration.Settings
{
    public class KioskPrintAgentSettings : ZenneRixSettingsBase<KioskPrintAgentSettingsKey>
    {
        /// <summary>
        /// Supplies the profile ID and the Setting_VarId column name, the two arguments
        /// GlobalSettings passes as null. ToString on each enum member yields its name, for example
        /// "Client_Setting", which is passed as the column-name string.
        /// </summary>
        public KioskPrintAgentSettings(int profileID, DataTable dtClientConfig) :
            base(profileID, SettingHelper.GetKioskPrintAgentSettingDescriptions(), dtClientConfig, ColumnName.Client_Setting.ToString(), ColumnName.Client_Value.ToString(), ColumnName.Setting_VarId.ToString())
        {
        }

        [Descriptions.ZenneRixSetting(KioskPrintAgentSettingsKey.PrintAgentEnabled)]
        public bool PrintAgentEnabled
        {
            // The (bool) unbox throws NullReferenceException if the indexer returns null, and
            // InvalidCastException if it returns any type other than bool.
            get { return (bool)this[KioskPrintAgentSettingsKey.PrintAgentEnabled]; }
            set { this[KioskPrintAgentSettingsKey.PrintAgentEnabled] = value; }
        }

        [Descriptions.ZenneRixSetting(KioskPrintAgentSettingsKey.PrintAssetsQuery)]
        public string PrintAssetsQuery
        {
            get { return (string)this[KioskPrintAgentSettingsKey.PrintAssetsQuery]; }
            set { this[KioskPrintAgentSettingsKey.PrintAssetsQuery] = value; }
        }

        [Descriptions.ZenneRixSetting(KioskPrintAgentSettingsKey.PrinterName)]
        public string PrinterName
        {
            get { return (string)this[KioskPrintAgentSettingsKey.PrinterName]; }
            set { this[KioskPrintAgentSettingsKey.PrinterName] = value; }
        }

        [Descriptions.ZenneRixSetting(KioskPrintAgentSettingsKey.LabelBody)]
        public int? LabelBody
        {
            // The three label properties are int?, so a null entry reads back as null without
            // throwing.
            get { return (int?)this[KioskPrintAgentSettingsKey.LabelBody]; }
            set { this[KioskPrintAgentSettingsKey.LabelBody] = value; }
        }

        [Descriptions.ZenneRixSetting(KioskPrintAgentSettingsKey.LabelHeader)]
        public int? LabelHeader
        {
            get { return (int?)this[KioskPrintAgentSettingsKey.LabelHeader]; }
            set { this[KioskPrintAgentSettingsKey.LabelHeader] = value; }
        }

        [Descriptions.ZenneRixSetting(KioskPrintAgentSettingsKey.LabelFooter)]
        public int? LabelFooter
        {
            get { return (int?)this[KioskPrintAgentSettingsKey.LabelFooter]; }
            set { this[KioskPrintAgentSettingsKey.LabelFooter] = value; }
        }

        [Descriptions.ZenneRixSetting(KioskPrintAgentSettingsKey.PrintPostCommand)]
        public string PrintPostCommand
        {
            get { return (string)this[KioskPrintAgentSettingsKey.PrintPostCommand]; }
            set { this[KioskPrintAgentSettingsKey.PrintPostCommand] = value; }
        }

        [Descriptions.ZenneRixSetting(KioskPrintAgentSettingsKey.PrintServiceInterval)]
        public int PrintServiceInterval
        {
            // Unlike the label values, this int cast has no nullable fallback: a null entry throws
            // NullReferenceException and a non-int entry throws InvalidCastException.
            get { return (int)this[KioskPrintAgentSettingsKey.PrintServiceInterval]; }
            set { this[KioskPrintAgentSettingsKey.PrintServiceInterval] = value; }
        }

        [Descriptions.ZenneRixSetting(KioskPrintAgentSettingsKey.PrintNotificationEnabled)]
        public bool PrintNotificationEnabled
        {
            get { return (bool)this[KioskPrintAgentSettingsKey.PrintNotificationEnabled]; }
            set { this[KioskPrintAgentSettingsKey.PrintNotificationEnabled] = value; }
        }
        [Descriptions.ZenneRixSetting(KioskPrintAgentSettingsKey.LoggingLevel)]
        public string LoggingLevel
        {
            // The logging level stays a plain string, so this getter does no conversion or check
            // of its value.
            get { return (string)this[KioskPrintAgentSettingsKey.LoggingLevel]; }
            set { this[KioskPrintAgentSettingsKey.LoggingLevel] = value; }
        }
    }
}
