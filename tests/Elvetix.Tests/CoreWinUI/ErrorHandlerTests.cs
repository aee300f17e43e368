/*
 * Sends an exception through ErrorHandler with the desktop client type, then reads the exception
 * policy's log file to find it. The test checks that the entry follows the desktop policy's header
 * and that GetExceptionDetails names the exception type.
 */
using System;
using System.IO;
using Elvetix.Core.Win.UI;
using Microsoft.Practices.EnterpriseLibrary.ExceptionHandling;
using Xunit;

namespace Elvetix.Tests.CoreWinUI
{
    public class ErrorHandlerTests
    {
        [Fact]
        public void ReportsAnExceptionThroughTheDesktopPolicy()
        {
            // A fresh GUID makes the message unique, so IndexOf finds this call's entry rather
            // than older text that happens to match.
            string message = "Scanner lost " + Guid.NewGuid().ToString("N");
            ErrorHandler.ClientType = ErrorHandler.ErrorClientType.Desktop;

            ErrorHandler.HandleError(new InvalidOperationException(message));

            string log = File.ReadAllText(ExceptionPolicy.LogFilePath);
            int at = log.IndexOf(message, StringComparison.Ordinal);
            Assert.True(at >= 0, "the exception was not logged");
            // Only the log text ahead of the message is searched, so the desktop policy header
            // must appear before this entry.
            Assert.Contains("Policy: ZenneRix Desktop Client Error Policy", log.Substring(0, at));
            Assert.Contains("InvalidOperationException", ErrorHandler.GetExceptionDetails(new InvalidOperationException(message)));
        }
    }
}
