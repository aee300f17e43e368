using System.Collections.Generic;

namespace ElriNor
{
    using System;
    using System.Drawing;
    using System.IO;
    using System.Net;

    /// <summary>
    /// Download image objects from URL queue.
    /// </summary>
    public class ImageDownloader : IDisposable
    {
        /// <summary>
        /// Gets the maximum number of Download Threads.
        /// </summary>
        public int MaxDownloads { get; private set; } = 4;

        /// <summary>
        /// Gets a unique identifier for the context.
        /// We use this when cancelling all pending downloads.
        /// </summary>
        private string ContextId { get; set; } = Guid.NewGuid().ToString();

        /// <summary>
        /// Queue of URLs waiting for download.
        /// </summary>
        private MultiThreadedQueue<DownloadItem> _downloadQueue;

        /// <summary>
        /// Completion event callback.
        /// </summary>
        public event EventHandler<ImageDownloadCompletedEventArgs> ImageDownloadCompleted;

        /// <summary>
        /// Initializes a new instance of the <see cref="ImageDownloader"/> class.
        /// </summary>
        public ImageDownloader()
            : this(4)
        { }

        /// <summary>
        /// Initializes a new instance of the <see cref="ImageDownloader"/> class.
        /// </summary>
        /// <param name="maxDownloads">Max number of download threads.</param>
        public ImageDownloader(int maxDownloads)
        {
            // MaxDownloads is fixed here and becomes the number of worker threads, so it cannot be
            // changed after construction.
            this.MaxDownloads = maxDownloads;

            // The queue starts its workers at once, so DownloadImage can run on another thread as
            // soon as the first Add is made.
            this._downloadQueue = new MultiThreadedQueue<DownloadItem>(
                this.MaxDownloads,
                this.DownloadImage);
        }

        /// <summary>
        /// Returns true if the download should be aborted.
        /// </summary>
        /// <param name="download">Download to check.</param>
        /// <returns>True if cancelled.</returns>
        private bool IsCancelled(DownloadItem download)
        {
            // Either test cancels the item. CancelAll replaces ContextId, so items queued before
            // it stay cancelled even after a later Add clears the Cancelled flag.
            return this.Cancelled || download.ContextId != this.ContextId;
        }

        /// <summary>
        /// Download image from URL (Internal Work Thread)
        /// </summary>
        /// <param name="download">Download to process.</param>
        private void DownloadImage(DownloadItem download)
        {
            ImageDownloadCompletedEventArgs retarg = new ImageDownloadCompletedEventArgs();
            retarg.Url = download.Url;
            retarg.Tag = download.Tag;

            HttpWebResponse response = null;
            Stream stream = null;
            try
            {
                // Checked before any network work, so items dequeued after a cancel never open a
                // connection.
                if (this.IsCancelled(download))
                    return;

                var request = (HttpWebRequest)WebRequest.Create(download.Url);
                // Request is non-null only while GetResponse is blocking and is cleared once a
                // response arrives.
                download.Request = request;
                request.MaximumAutomaticRedirections = 1;
                request.AllowAutoRedirect = true;
                // The timeout is 10 s, i.e. 10000 ms. A timeout throws a WebException, which the
                // general catch turns into a failed result.
                request.Timeout = Convert.ToInt32(TimeSpan.FromSeconds(10).TotalMilliseconds);
                // Error statuses such as 404 or 500 throw a WebException here rather than
                // returning, so they also end in the general catch.
                response = (HttpWebResponse)request.GetResponse();
                download.Request = null;

                // Only the global flag is tested here. The context is tested again before the body
                // is read.
                if (this.Cancelled)
                    return;

                // Success stays false unless the body decodes into a Bitmap.
                retarg.Success = false;
                retarg.HttpStatusCode = (int)response.StatusCode;

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    stream = response.GetResponseStream();

                    if (this.IsCancelled(download))
                        return;

                    // The Bitmap keeps its source stream, so it is built from an in-memory copy
                    // that stays open after the response stream is closed.
                    var buffer = new MemoryStream();
                    stream.CopyTo(buffer);
                    buffer.Position = 0;
                    retarg.Success = true;
                    retarg.Image = new Bitmap(buffer);
                }
                else
                {
                    retarg.Success = false;
                    retarg.ErrorMessage = "Error Http Response: " + response.StatusCode.ToString();
                }
            }
            catch (System.Threading.ThreadAbortException)
            {
                /*
                 * Silently ignore aborted queued operations.
                 */
                return;
            }
            catch (Exception e)
            {
                // Any failure, including timeouts, HTTP errors and undecodable data, is reported
                // through the event with the exception message instead of being thrown.
                retarg.Success = false;
                retarg.ErrorMessage = e.Message;
            }
            finally
            {
                // The finally block also runs on the early cancel returns, so the response is
                // closed on every path.
                if (stream != null)
                {
                    stream.Close();
                    stream.Dispose();
                }

                if (response != null)
                {
                    response.Close();
                    response = null;
                }

                try
                {
                    // The event is raised on the worker thread, so handlers must marshal to the UI
                    // thread. Cancelled items raise no event. Handler exceptions are swallowed so
                    // that they cannot end the worker thread.
                    if(!this.IsCancelled(download))
                        this.ImageDownloadCompleted?.Invoke(this, retarg);
                }
                catch { }
            }
        }

        /// <summary>
        /// Add URL to queue.
        /// </summary>
        /// <param name="url">URL to Add.</param>
        /// <param name="tag">Tag to associate with image.</param>
        public void Add(string url, object tag)
        {
            // New items must not be blocked by an earlier CancelAll. Older items are still stopped
            // by the context check.
            this.Cancelled = false;
            DownloadItem item = new DownloadItem()
            {
                Url = url,
                Tag = tag,
                ContextId = this.ContextId
            };
            this._downloadQueue.EnqueueTask(item);
        }

        /// <summary>
        /// Cancel all queued downloads.
        /// </summary>
        public void CancelAll()
        {
            // The flag is set first so downloads already in progress stop at their next check.
            this.Cancelled = true;
            // A new context makes every existing item stale, including those already dequeued by a
            // worker.
            this.ContextId = Guid.NewGuid().ToString();

            List<DownloadItem> toCancel = new List<DownloadItem>(0);
            // The items are copied before Clear so that their requests can still be aborted.
            _downloadQueue.CopyTo(toCancel);

            this._downloadQueue.Clear();
            foreach (var item in toCancel)
            {
                var request = item.Request;
                if (request != null)
                {
                    try
                    {
                        // Abort may throw on a request that has already completed, and that is
                        // ignored.
                        request.Abort();
                    }
                    catch { }
                }
            }
        }

        /// <summary>
        /// Dispose object.
        /// </summary>
        public void Dispose()
        {
            // Cancelling first lets the workers finish quickly. Disposing the queue then blocks
            // until each worker has returned from its current item.
            this.CancelAll();
            this._downloadQueue.Dispose();
        }

        /// <summary>
        /// Gets a value indicating whether downloads are cancelled.
        /// <para/>This is more of a flag for if we're in the process of closing down
        /// downloads or not that anything else.
        /// </summary>
        private bool Cancelled { get; set; }

        /// <summary>
        /// Private image download item.
        /// </summary>
        private class DownloadItem
        {
            /// <summary>
            /// Gets a unique ID for the download item.
            /// </summary>
            public string Id { get; private set; }

            /// <summary>
            /// Gets or sets the URL to download.
            /// </summary>
            public string Url { get; set; }

            /// <summary>
            /// Gets or sets the DownloadItem's tag.
            /// </summary>
            public object Tag { get; set; }

            /// <summary>
            /// Gets or sets the DownloadItem's context -- used to check if it has been cancelled or not.
            /// </summary>
            public string ContextId { get; set; }

            /// <summary>
            /// Compares object.
            /// </summary>
            /// <param name="obj">Obejct to compare.</param>
            /// <returns>True or false.</returns>
            public override bool Equals(object obj)
            {
                if (obj is DownloadItem)
                {
                    DownloadItem i = (DownloadItem)obj;
                    return string.Equals(i.Id, this.Id);
                }
                else
                {
                    return base.Equals(obj);
                }
            }

            /// <summary>
            /// Gets or sets the HttpWebRequest.
            /// If Non-Null, active operation that can be canceled.
            /// </summary>
            public HttpWebRequest Request { get; set; }
        }
    }
}
