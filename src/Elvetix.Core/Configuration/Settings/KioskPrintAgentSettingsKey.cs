/*
 * Enumerates print-agent setting keys, each pairing an explicit number with a dotted string
 * through the ZenneRixSettingsKey attribute.
 */
using Elvetix.Core.Configuration.Descriptions;

namespace Elvetix.Core.Configuration.Settings
{
    public enum KioskPrintAgentSettingsKey
    {
        [ZenneRixSettingsKey("Print.Assets.Query")]
        PrintAssetsQuery = 1,

        [ZenneRixSettingsKey("Printer.Name")]
        PrinterName = 2,

        /// <summary>
        /// Body, header and footer labels are separate keys, numbered 3 to 5.
        /// </summary>
        [ZenneRixSettingsKey("Print.Label.Body")]
        LabelBody = 3,

        [ZenneRixSettingsKey("Print.Label.Header")]
        LabelHeader = 4,

        [ZenneRixSettingsKey("Print.Label.Footer")]
        LabelFooter = 5,

        [ZenneRixSettingsKey("Print.Post.Command")]
        PrintPostCommand = 6,

        [ZenneRixSettingsKey("Print.Service.Interval")]
        PrintServiceInterval = 7,

        /// <summary>
        /// Numbers skip from 7 to 9, so no member uses 8; explicit values keep later keys stable if
        /// members are reordered.
        /// </summary>
        [ZenneRixSettingsKey("Print.Enabled")]
        PrintAgentEnabled = 9,

        [ZenneRixSettingsKey("Print.Notification.Enabled")]
        PrintNotificationEnabled = 10,

        [ZenneRixSettingsKey("Logging.Level")]
        LoggingLevel = 11,
    }
}
