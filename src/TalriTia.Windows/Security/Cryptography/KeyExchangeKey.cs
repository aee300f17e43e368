/*
 * Tags a context-owned key handle as a key-exchange key. Only code in this assembly can create
 * one.
 */
using System;

namespace TalriTia.Windows.Security.Cryptography {
	public class KeyExchangeKey : CryptKey {

		internal KeyExchangeKey(CryptContext ctx, IntPtr handle) : base(ctx, handle) { }

		public override KeyType KeyType {
			get { return KeyType.KeyExchange; }
		}
	}
}
