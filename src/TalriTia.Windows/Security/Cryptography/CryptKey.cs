/*
 * Wraps a native key handle together with the context that created it. Disposing the key asks that
 * context to destroy it, so subclasses only have to report their key type.
 */
using TalriTia.Core;
using System;

namespace TalriTia.Windows.Security.Cryptography {
	public abstract class CryptKey : DisposeableObject {
		private CryptContext _ctx;
		private IntPtr _handle;

		public abstract KeyType KeyType { get;  }
		internal IntPtr Handle { get { return _handle; } }

		internal CryptKey(CryptContext ctx, IntPtr handle) {
			this._ctx = ctx;
			this._handle = handle;
		}
		/// <summary>
		/// The context is asked to destroy the key only on an explicit dispose, not on the
		/// finalizer path.
		/// </summary>
		protected override void CleanUp(bool fromDispose) {
			if(fromDispose)
				_ctx.DestroyKey(this);
		}
	}
}
