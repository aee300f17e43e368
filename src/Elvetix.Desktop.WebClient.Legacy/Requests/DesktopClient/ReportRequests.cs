/*
 * Extension methods that post report requests to lapi/dc paths with authorization. DataSet results
 * are read with ReceivesXml, and other replies use Post's type argument directly. GetReportFiles
 * needs both the files and the updated parameters back, so it reads a GetReportFilesDto reply and
 * returns its two parts separately, one of them through the ref argument.
 */
using Elvetix.Contracts.Data.Reports;
using System.Data;

namespace Elvetix.Desktop.WebClient.Legacy.Requests.DesktopClient
{
    public static class ReportRequests
    {
        /// <summary>
        /// Shape of the GetReportFiles reply. It is internal and nested, so only code in this
        /// assembly can name it.
        /// </summary>
        internal class GetReportFilesDto
        {
            public ElvetixStandardReportParameters StandardReportParameters { get; set; }

            public ReportFile[] ReportFiles { get; set; }
        }

        public static ReportFile GenerateReport(this LegacyWebClient client, int reportId, ElvetixStandardReportParameters standardParameters,
            ReportParameterInputValue[] reportParameterValues, ReportExportFormatType exportFormatType)
        {
            return client
                    .CreateRequest("lapi/dc/GenerateReport")
                    .UseAuthorization()
                    .Post<ReportFile>(new { reportId, standardParameters, reportParameterValues, exportFormatType });
        }

        public static ReportFile GenerateReportV2(this LegacyWebClient client, GenerateReportParameters reportParameters)
        {
            return client
                    .CreateRequest("lapi/dc/GenerateReportV2")
                    .UseAuthorization()
                    .Post<ReportFile>(reportParameters);
        }

        public static ReportFile[] GetReportFiles(this LegacyWebClient client, int reportId, ref ElvetixStandardReportParameters standardParameters)
        {
            var result = client
                    .CreateRequest("lapi/dc/GetReportFiles")
                    .UseAuthorization()
                    .Post<GetReportFilesDto>(new { reportId, standardParameters });

            // The ref argument is replaced, not merged. The caller's parameters become whatever
            // StandardReportParameters the reply holds, even null, and a null reply would throw
            // NullReferenceException here.
            standardParameters = result.StandardReportParameters;

            return result.ReportFiles;
        }

        public static DataSet GetReportNames(this LegacyWebClient client)
        {
            return client
                    .CreateRequest("lapi/dc/GetReportNames")
                    .UseAuthorization()
                    .ReceivesXml()
                    .Post<DataSet>(null);
        }

        public static ReportParameterFieldDefinition[] GetReportParameters(this LegacyWebClient client, int reportId, ElvetixStandardReportParameters standardParameters)
        {
            return client
                    .CreateRequest("lapi/dc/GetReportParameters")
                    .UseAuthorization()
                    .Post<ReportParameterFieldDefinition[]>(new { reportId, standardParameters });
        }

        public static DataSet RunReportQuery(this LegacyWebClient client, string authKey, string query, bool @readonly)
        {
            return client
                    .CreateRequest("lapi/dc/RunReportQuery")
                    .UseAuthorization()
                    .ReceivesXml()
                    .Post<DataSet>(new { authKey, query, @readonly });
        }
    }
}
