/*
 * Checks the export format dialog's static lookups (format list, display name, image). It also
 * checks how its ExportFormat property treats a real format and None for a Crystal report.
 */
using System.Linq;
using Elvetix.Contracts.Data.Reports;
using Elvetix.Reports.Win.UI;
using Xunit;

namespace Elvetix.Tests.Reports
{
    public class ReportExportFormatDialogTests
    {
        [Fact]
        public void ListsTheExportFormatsAndKeepsTheChosenOne()
        {
            ReportExportFormatType[] all = ReportExportFormatDialog.GetAllExportFormats();
            // None is the first entry of the full list.
            Assert.Equal(ReportExportFormatType.None, all[0]);
            Assert.Contains(ReportExportFormatType.Pdf, all);
            Assert.Equal("Microsoft Excel", ReportExportFormatDialog.GetExportFormatName(ReportExportFormatType.MsExcel));
            Assert.NotNull(ReportExportFormatDialog.GetExportFormatImage(ReportExportFormatType.Pdf, true));

            using (var dialog = new ReportExportFormatDialog(ReportType.Crystal))
            {
                dialog.ExportFormat = ReportExportFormatType.MsWord;
                Assert.Equal(ReportExportFormatType.MsWord, dialog.ExportFormat);
                // None is not kept. The dialog falls back to the first format that the Crystal
                // report type supports.
                dialog.ExportFormat = ReportExportFormatType.None;
                Assert.Equal(ReportHelper.SUPPORTED_EXPORT_FORMATS_CRYSTAL[0], dialog.ExportFormat);
            }
        }
    }
}
