using System;

namespace TalriTia.Core.Web.RssReader
{
	/// <summary>
	/// Defines the custom event class that is raised when an error occurs when reading the feed.
	/// </summary>
	public class RssReaderErrorEventArgs : EventArgs
	{
		private string message;

		/// <summary>
		/// Gets or sets the message related to this error.
		/// </summary>
		public string Message
		{
			get { return message; }
			set { message = value; }
		}
	}
}
