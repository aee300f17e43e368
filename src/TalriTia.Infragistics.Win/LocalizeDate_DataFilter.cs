using System;
using Infragistics.Win;

namespace TalriTia.Infragistics.Win
{
    /// <summary>
    /// Shows a UTC date in local time. With the friendly format, a date of today or yesterday is
    /// shown as "Today" or "Yesterday" and the time; other dates keep the column's format.
    /// </summary>
    public class LocalizeDate_DataFilter : IEditorDataFilter
    {
        public LocalizeDate_DataFilter(bool useFriendlyDateFormat)
        {
            UseFriendlyDateFormat = useFriendlyDateFormat;
        }

        public bool UseFriendlyDateFormat { get; set; }

        public object Convert(EditorDataFilterConvertArgs conversionArgs)
        {
            if (conversionArgs.Direction != ConversionDirection.EditorToDisplay || !(conversionArgs.Value is DateTime))
            {
                return conversionArgs.Value;
            }

            DateTime value = (DateTime)conversionArgs.Value;

            // Dates without a kind come from the server, which keeps them in UTC.
            DateTime local = value.Kind == DateTimeKind.Local ? value : DateTime.SpecifyKind(value, DateTimeKind.Utc).ToLocalTime();

            conversionArgs.Handled = true;

            if (UseFriendlyDateFormat)
            {
                if (local.Date == DateTime.Today)
                {
                    return "Today " + local.ToShortTimeString();
                }

                if (local.Date == DateTime.Today.AddDays(-1))
                {
                    return "Yesterday " + local.ToShortTimeString();
                }
            }

            return local;
        }
    }
}
