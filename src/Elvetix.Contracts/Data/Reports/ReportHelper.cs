using System;
using System.Globalization;

namespace Elvetix.Contracts.Data.Reports
{
    public static class ReportHelper
    {
        /// <summary>
        /// Class constant for the export formats supported by SSRS-hosted reports
        /// </summary>
        public static readonly ReportExportFormatType[] SUPPORTED_EXPORT_FORMATS_SSRS = 
            new ReportExportFormatType[] { 
                ReportExportFormatType.Pdf, ReportExportFormatType.NativeReport, 
                ReportExportFormatType.MsExcel, ReportExportFormatType.MsWord, 
                ReportExportFormatType.Csv, ReportExportFormatType.PeopleSoft };

        /// <summary>
        /// Class constant for the export formats supported by Crystal-based reports
        /// </summary>
        public static readonly ReportExportFormatType[] SUPPORTED_EXPORT_FORMATS_CRYSTAL = 
            new ReportExportFormatType[] { 
                ReportExportFormatType.Pdf, ReportExportFormatType.MsExcel, 
                ReportExportFormatType.MsWord, ReportExportFormatType.Csv, 
                ReportExportFormatType.Text };

        /// <summary>
        /// Gets the supported report export formats for a given report type (SSRS, Crystal, etc)
        /// </summary>
        /// <param name="reportType"></param>
        /// <returns></returns>
        public static ReportExportFormatType[] GetSupportedExportFormats(ReportType reportType)
        {
            // Returns the shared static array itself. A caller that changes an element changes it
            // for every later call.
            switch (reportType)
            {
                case ReportType.SSRS:
                    return SUPPORTED_EXPORT_FORMATS_SSRS;
                case ReportType.Crystal:
                    return SUPPORTED_EXPORT_FORMATS_CRYSTAL;
                default:
                    // Any other report type throws, including enum members added later.
                    throw new NotSupportedException("Report Type " + reportType.ToString() + " not supported.");
            }
        }

        /// <summary>
        /// Only the formats below map to an extension; every other format, NativeReport included,
        /// throws ArgumentException. All three Excel variants share ".xls".
        /// </summary>
        public static string GetReportFileExtension(ReportExportFormatType formatType)
        {
            switch (formatType)
            {
                case ReportExportFormatType.Pdf:
                    return ".pdf";
                case ReportExportFormatType.MsExcel:
                case ReportExportFormatType.MsExcelWorkbook:
                case ReportExportFormatType.MsExcelRecord:
                    return ".xls";
                case ReportExportFormatType.Text:
                case ReportExportFormatType.PeopleSoft:
                    return ".txt";
                case ReportExportFormatType.MsWord:
                    return ".doc";
                case ReportExportFormatType.Csv:
                    return ".csv";
                default:
                    throw new ArgumentException("Invalid Export Type: " + formatType.ToString());
            }
        }

        /// <summary>
        /// Serialize a given report parameter value according to the type set by ReportParameterValueType.
        /// This is mainly used to standardize all serializations on a single DateTime and numeric format.
        /// </summary>
        /// <param name="value"></param>
        /// <returns></returns>
        public static string SerializeValue(ReportParameterValueType valueType, object value)
        {
            // Null, DBNull and empty strings all serialize to null. A string of only whitespace is
            // not empty and goes through.
            if (value == null || Convert.IsDBNull(value))
                return null;

            if (value is string)
            {
                // Never serialize empty strings
                if (String.IsNullOrEmpty((string)value))
                {
                    return null;
                }
            }

            switch (valueType)
            {
                case ReportParameterValueType.Boolean:
                    // Gives "True" or "False". A string such as "yes" throws FormatException.
                    return Convert.ToBoolean(value).ToString();
                case ReportParameterValueType.Date:
                    // Retrieve the value, clear out any time information, and serialize it in yyyy-MM-dd format,
                    // as this is the short date format for SqlServer
                    DateTime dateVal = Convert.ToDateTime(value);
                    // The time of day is dropped, so 23:59 on a given day still yields that day's
                    // date.
                    dateVal = dateVal.Date;
                    return dateVal.ToString("yyyy-MM-dd");
                case ReportParameterValueType.DateTime:
                    // The round-trip format writes seven fractional digits, then "Z" for UTC
                    // values, an offset such as "+02:00" for local values, and nothing for
                    // unspecified kind.
                    DateTime dateTimeVal = Convert.ToDateTime(value);
                    // Serialize in such a way that SQL server can read the . Though there
                    // may be other formats SQL server can read, we've found this format
                    // to work with most standard datetime format settings
                    return dateTimeVal.ToString("O");
                case ReportParameterValueType.Time:
                    // TimeOfDay prints "hh:mm:ss", with fractional digits only when they are
                    // non-zero, e.g. "14:30:05".
                    DateTime timeVal = Convert.ToDateTime(value);
                    // Serialize only the time portion of the DateTime value, and allow the report host
                    // to work out whether or not it can convert it to a proper time type
                    return timeVal.TimeOfDay.ToString();
                case ReportParameterValueType.Integer:
                    // Doubles round to even: 2.5 gives "2" and 3.5 gives "4". Out-of-range values
                    // throw OverflowException.
                    return Convert.ToInt32(value).ToString();
                case ReportParameterValueType.Float:
                    // Uses the invariant culture, so 1.5 prints as "1.5" under any culture,
                    // including one with a comma decimal separator.
                    return Convert.ToDouble(value).ToString("R", CultureInfo.InvariantCulture);
                default:
                    // Always return the value as a string, and let the host sort out type conversions
                    return Convert.ToString(value);
            }
        }
    }
}
