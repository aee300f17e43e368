using System;
using Microsoft.Practices.EnterpriseLibrary.ExceptionHandling;
using System.Windows.Forms;
using System.Security.Permissions;
using Elvetix.Resources.Core;
using Elvetix.Contracts;
using System.IO;
using Elvetix.Core.Win.UI.Controls;

namespace Elvetix.Core.Win.UI
{
    /// <summary>
    /// ErrorHandler class allows display of messages and 
    /// handling of errors that occur on Elvetix Desktop client
    /// </summary>	
    public static class ErrorHandler
    {
        public enum ErrorClientType
        {
            None,
            Desktop,
            ManagementConsole
        };

        /// <summary>
        /// POLICY_ERROR and UI_CAPTION stay null until ClientType is assigned. Assigning None sets
        /// the caption to "Error".
        /// </summary>
        private static ErrorClientType _clientType;
		public static ErrorClientType ClientType
		{
			get
			{
				return (_clientType);
			}

			set
			{
				_clientType = value;

				switch (_clientType)
				{
					case ErrorClientType.Desktop:
						// These strings are looked up by name as Exception Handling policies, so
						// they must match the configured policy names.
						POLICY_ERROR = "ZenneRix Desktop Client Error Policy";
						UI_CAPTION = "Elvetix Desktop Client Error";
						break;

					case ErrorClientType.ManagementConsole:
						POLICY_ERROR = "ZenneRix Management Console Error Policy";
						UI_CAPTION = "Elvetix Management Console Error";
						break;

					default:
						// With no client type there is no policy, so HandleError does nothing.
						POLICY_ERROR = null;
						UI_CAPTION = "Error";
						break;
				}
			}
		}
        private static string POLICY_ERROR;
        private static string UI_CAPTION;

        /// <summary>
        /// Handles error that occurs on the client
        /// </summary>
        /// <param name="ex">generic error</param>
        public static void HandleError(Exception ex)
        {
            // The returned rethrow flag is ignored.
            if (POLICY_ERROR != null)
                ExceptionPolicy.HandleException(ex, POLICY_ERROR);
        }

		/// <summary>
		/// Handles error that occurs on the client and displays an error message
		/// </summary>
		/// <param name="ex"></param>
		/// <param name="msg"></param>
		public static void DisplayAndHandleError(Exception ex, string msg)
		{
			DisplayAndHandleError(ex, msg, null);
		}

        /// <summary>
        /// Handles error that occurs on the client
        /// and displays error message
        /// </summary>
        /// <param name="ex">generic error</param>
        /// <param name="msg">message to display</param>
		/// <param name="caption">title of message box</param>
        public static void DisplayAndHandleError(Exception ex, string msg, string caption)
        {
			DisplayAndHandleError(ex, null, msg, caption);
        }

		public static void DisplayAndHandleError(Exception ex, IWin32Window owner, string msg)
		{
			DisplayAndHandleError(ex, owner, msg, null);
		}

        /// <summary>
        /// Handles error that occurs on the client
        /// and displays error message
        /// </summary>
        /// <param name="ex">generic error</param>
        /// <param name="msg">message to display</param>
        /// <param name="caption">title of message box</param>
        public static void DisplayAndHandleError(Exception ex, IWin32Window owner, string msg, string caption)
        {
            // The policy runs before the dialog, not after the user closes it.
            HandleError(ex);
			if (String.IsNullOrEmpty(caption) == true)
			{
				caption = UI_CAPTION;
			}
            ShowErrorMessage(owner, msg, caption, ex);
        }

        /// <summary>
        /// Displays an error message on the Desktop Client
        /// </summary>
        /// <param name="text">description of the error</param>
        /// <param name="caption">error title</param>
        public static void ShowErrorMessage(IWin32Window owner, string text, string caption)
        {
            ShowErrorMessage(owner, text, caption, null);
        }

        /// <summary>
        /// Displays an error message on the Desktop Client
        /// </summary>
        /// <param name="text">description of the error</param>
        /// <param name="caption">error title</param>
        /// <param name="ex"></param>
        public static void ShowErrorMessage(IWin32Window owner, string text, string caption, Exception ex)
        {
			// The window title is always UI_CAPTION. The caption argument is shown inside the
			// dialog.
			ShowErrorMessage(owner, UI_CAPTION, text, caption, ex);
        }
        /// <summary>
        /// Displays an error message on the Desktop Client
        /// </summary>
		/// <param name="ex"></param>
		/// <param name="title"></param>
        /// <param name="text">description of the error</param>
        /// <param name="caption">error title</param>
        public static void ShowErrorMessage(IWin32Window owner, string title, string text, string caption, Exception ex)
        {
			using (ErrorMessageDialog dlg = new ErrorMessageDialog())
			{
				dlg.StartPosition = FormStartPosition.CenterParent;
				dlg.Text = title;
				dlg.Caption = caption;
				dlg.Message = text;
				dlg.Error = ex;

				// ex is null when called from the three-argument overload. Any failure while
				// building details is swallowed so the dialog still appears.
				try
				{
					dlg.DetailedErrorMessage = GetExceptionDetails(ex);
				}
				catch (Exception)
				{
				}
				
				dlg.ShowDialog(owner);
			}
        }

		/// <summary>
		/// Displays an error message on the Desktop Client
		/// </summary>
		/// <param name="title"></param>
		/// <param name="text">description of the error</param>
		/// <param name="caption">error title</param>
		public static void ShowErrorMessage(IWin32Window owner, string title, string text, string caption, string errorDetails)
		{
			using (ErrorMessageDialog dlg = new ErrorMessageDialog())
			{
				dlg.StartPosition = FormStartPosition.CenterParent;
				dlg.Text = title;
				dlg.Caption = caption;
				dlg.Message = text;
				try
				{
					dlg.DetailedErrorMessage = errorDetails;
				}
				catch (Exception)
				{
				}
				
				dlg.ShowDialog(owner);
			}
		}

        /// <summary>
        /// Returns the specified clients exception details
        /// </summary>
        /// <param name="ex"></param>
        /// <returns></returns>
		public static string GetExceptionDetails(Exception ex)
		{
			// Formats the exception as Enterprise Library text into memory and returns that text.
			StringWriter strTracker = new StringWriter();
			ExceptionFormatter textFormatter = new TextExceptionFormatter(strTracker, ex);
			textFormatter.Format();
			return (strTracker.ToString());
		}
    }
}
