/*
 * Extension methods on LegacyWebClient for a profile's business calendar. Each builds a request to
 * a lapi/mc endpoint, chains UseAuthorization and posts its arguments, reading the reply as a
 * DataSet or a bool. Only the read, which returns a DataSet, chains ReceivesXml, and only the
 * save, which sends a DataSet, chains SendsXml. BuildBusinessCalendar chains neither and posts
 * plain parameter objects.
 */
using System.Data;
using Elvetix.Contracts.Data.Calendar;

namespace Elvetix.Desktop.WebClient.Legacy.Requests.Management
{
    /// <summary>
    /// The business calendar of a profile: read by year, built from holiday and business day rules,
    /// or saved as edited.
    /// </summary>
    public static class BusinessCalendarRequests
    {
        /// <summary>
        /// Year is not range-checked here; it goes to the server as given, next to the profile id.
        /// </summary>
        public static DataSet GetBusinessCalendar(this LegacyWebClient client, int profileId, int year)
        {
            return client.CreateRequest("lapi/mc/GetBusinessCalendar")
                .UseAuthorization()
                .ReceivesXml()
                .Post<DataSet>(new { ProfileId = profileId, Year = year });
        }

        public static bool BuildBusinessCalendar(this LegacyWebClient client, int profileID, CalendarBuilderHolidayParameters holidayParams,
                                                 CalendarBuilderBusinessDayParameters businessDayParams)
        {
            return client.CreateRequest("lapi/mc/BuildBusinessCalendar")
                .UseAuthorization()
                .Post<bool>(new { ProfileID = profileID, HolidayParams = holidayParams, BusinessDayParams = businessDayParams });
        }

        public static bool UpdateBusinessCalendar(this LegacyWebClient client, int profileId, DataSet dsHolidayCalendar)
        {
            return client.CreateRequest("lapi/mc/UpdateBusinessCalendar")
                .UseAuthorization()
                .SendsXml()
                .Post<bool>(new { ProfileId = profileId, HolidayCalendar = dsHolidayCalendar });
        }
    }
}
