/*
 * Generates and lists reports. It has two ways to generate a report file, plus calls to fetch
 * stored report files and parameter definitions, to list, remove and update reports, and to run a
 * report query. GetReportFiles is the only call with a two-way parameter. It sends the standard
 * parameters and then replaces the caller's copy with the one the response carries, read through
 * the GetReportFilesDto wrapper.
 */
using System.Data;
using Elvetix.Contracts.Data.Reports;
using Newtonsoft.Json;

namespace Elvetix.Desktop.WebClient.Legacy.Requests.Management
{
    public static class ReportRequests
    {
        /// <summary>
        /// The four arguments are projected into an anonymous object, so the body keys are the
        /// parameter names reportId, standardParameters, reportParameterValues and
        /// exportFormatType. GenerateReportV2 takes one parameters object instead.
        /// </summary>
        public static ReportFile GenerateReport(this LegacyWebClient client,
            int reportId,
            ElvetixStandardReportParameters standardParameters,
            ReportParameterInputValue[] reportParameterValues,
            ReportExportFormatType exportFormatType)
        {
            return client.CreateRequest("lapi/mc/GenerateReport")
                .UseAuthorization()
                .Post<ReportFile>(new
                {
                    reportId,
                    standardParameters,
                    reportParameterValues,
                    exportFormatType
                });
        }

        public static ReportFile GenerateReportV2(
            this LegacyWebClient client,
            GenerateReportParameters reportParameters)
        {
            return client.CreateRequest("lapi/mc/GenerateReportV2")
                .UseAuthorization()
                .Post<ReportFile>(reportParameters);
        }

        public static ReportFile[] GetReportFiles(
            this LegacyWebClient client,
            int reportId,
            ref ElvetixStandardReportParameters standardParameters)
        {
            // The response is read into GetReportFilesDto because it carries two parts, the files
            // and the standard parameters.
            GetReportFilesDto dto = client.CreateRequest("lapi/mc/GetReportFiles")
                .UseAuthorization()
                .Post<GetReportFilesDto>(new
                {
                    ReportID = reportId,
                    StandardParameters = standardParameters
                });
            // The ref argument is overwritten with the response's copy before returning, so the
            // caller's variable holds whatever came back. If Post yields a null dto, this line
            // throws a NullReferenceException.
            standardParameters = dto.StandardParameters;
            return dto.ReportFiles;
        }

        /// <summary>
        /// Sends the same ReportID and StandardParameters body as GetReportFiles, but returns field
        /// definitions and leaves the caller's parameters untouched.
        /// </summary>
        public static ReportParameterFieldDefinition[] GetReportParameters(
            this LegacyWebClient client,
            int reportId,
            ElvetixStandardReportParameters standardParameters)
        {
            return client.CreateRequest("lapi/mc/GetReportParameters")
                .UseAuthorization()
                .Post<ReportParameterFieldDefinition[]>(new
                {
                    ReportID = reportId,
                    StandardParameters = standardParameters
                });
        }

        public static DataSet GetReports(this LegacyWebClient client, int profileID)
        {
            return client.CreateRequest("lapi/mc/GetReports")
                .UseAuthorization()
                .ReceivesXml()
                .Post<DataSet>(profileID);
        }

        /// <summary>
        /// Posts a single report ID as the bare body, and the result is the call's boolean.
        /// </summary>
        public static bool RemoveReports(this LegacyWebClient client, int reportID)
        {
            return client.CreateRequest("lapi/mc/RemoveReports")
                .UseAuthorization()
                .Post<bool>(reportID);
        }

        /// <summary>
        /// The @ prefix lets the C# keyword readonly serve as a name, and the anonymous property it
        /// creates is named readonly in the body. authKey and query are lowercase keys as well.
        /// </summary>
        public static DataSet RunReportQuery(this LegacyWebClient client, string authKey, string query, bool @readonly)
        {
            return client.CreateRequest("lapi/mc/RunReportQuery")
                .UseAuthorization()
                .ReceivesXml()
                .Post<DataSet>(new { authKey = authKey, query = query, @readonly = @readonly });
        }

        /// <summary>
        /// Returns the int the call yields, while the other DataSet updates in this class and its
        /// neighbours return bool.
        /// </summary>
        public static int UpdateReports(this LegacyWebClient client, DataSet ds)
        {
            return client.CreateRequest("lapi/mc/UpdateReports")
                .UseAuthorization()
                .SendsXml()
                .Post<int>(ds);
        }

        /// <summary>
        /// Holds both parts of the GetReportFiles response, so that one Post returns the files and
        /// the standard parameters together.
        /// </summary>
        internal class GetReportFilesDto
        {
            public ElvetixStandardReportParameters StandardParameters { get; set; }

            public ReportFile[] ReportFiles { get; set; }
        }
    }
}
