using System;
using System.Drawing;

namespace ElriNor
{
    /// <summary>
    /// Image Download Completion Event Arguments.
    /// </summary>
    public class ImageDownloadCompletedEventArgs : EventArgs
    {
        /// <summary>
        /// Gets or sets a value indicating whether the download succeeded.
        /// </summary>
        public bool Success { get; set; }

        /// <summary>
        /// Gets or sets the URL of the download.
        /// </summary>
        public string Url { get; set; }

        /// <summary>
        /// Gets or sets a tag we can associate with the download.
        /// </summary>
        public object Tag { get; set; }

        /// <summary>
        /// Gets or sets the downloaded image if successful, else NULL.
        /// </summary>
        public Image Image { get; set; }

        /// <summary>
        /// Gets or sets the Http Status Code from the server.
        /// </summary>
        public int HttpStatusCode { get; set; }

        /// <summary>
        /// Gets or sets the error message.
        /// </summary>
        public string ErrorMessage { get; set; }
    }
}
