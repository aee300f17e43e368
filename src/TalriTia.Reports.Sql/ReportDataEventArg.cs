/*
 * Event data holding a report name and a query text, both settable only within this assembly.
 */
namespace TalriTia.Reports.Sql
{
    public class ReportDataEventArg
    {
        public string Query { get; internal set; }

        public string ReportName { get; internal set; }

        public ReportDataEventArg()
        {
        }
    }
}
