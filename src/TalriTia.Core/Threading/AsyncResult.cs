using System;
using System.Threading;

namespace TalriTia.Core.Threading
{
	/// <summary>
	/// This class implements the IAsyncResult class.  It is used to create an async result object.
	/// </summary>
	public class AsyncResult : IDisposable, IAsyncResult
	{
		private AsyncCallback callback;
		private Object state;
		private ManualResetEvent waitHandle;

		/// <summary>
		/// This constructor creates an AsyncResult instance.
		/// </summary>
		/// <param name="callback">The async callback object.</param>
		/// <param name="state">The async status object.</param>
		public AsyncResult(AsyncCallback callback, Object state)
		{
			this.callback = callback;
			this.state = state;
			waitHandle = new ManualResetEvent(false);
		}

		/// <summary>
		/// This method completes an async operation.
		/// </summary>
		public void Complete()
		{
			try
			{
				waitHandle.Set();
				if (callback != null)
				{
					callback(this);
				}
			}
			catch
			{
				// Do nothing here.  We're stopping.
			}
		}

		/// <summary>
		/// This method disposes of this object.
		/// </summary>
		public void Dispose()
		{
			if (waitHandle != null)
			{
				waitHandle.Close();
				waitHandle = null;
				state = null;
				callback = null;
			}
		}

		/// <summary>
		/// This method validates this AsyncResult instance.
		/// </summary>
		public void Validate()
		{
			if (waitHandle == null)
			{
				throw new InvalidOperationException();
			}
		}

		/// <summary>
		/// This method returns the state parameter of this class.
		/// </summary>
		public Object AsyncState
		{
			get
			{
				return state;
			}
		}

		/// <summary>
		/// This property returns the async wait handle.
		/// </summary>
		public ManualResetEvent AsyncWaitHandle
		{
			get
			{
				return waitHandle;
			}
		}

		WaitHandle IAsyncResult.AsyncWaitHandle
		{
			get
			{
				return AsyncWaitHandle;
			}
		}

		/// <summary>
		/// This property always returns false.
		/// </summary>
		public bool CompletedSynchronously
		{
			get
			{
				return false;
			}
		}

		/// <summary>
		/// This property returns the state of the async operation.
		/// </summary>
		public bool IsCompleted
		{
			get
			{
				return waitHandle.WaitOne(0, false);
			}
		}
	}
}
