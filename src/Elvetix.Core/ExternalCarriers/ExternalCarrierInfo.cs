using System;


namespace Elvetix.Core.ExternalCarriers
{
	/// <summary>
	/// Stores information about a particular carrier, for the purpose of generating web tracking links for it.
	/// </summary>
	[Obsolete("Use carrier url service instead.")]
	public class ExternalCarrierInfo
	{
		//////////////////////////////////////////////////////////////////////
		public ExternalCarrierInfo(string code)
		{
			// Rejects both null and empty codes, and throws NullReferenceException rather than
			// ArgumentException.
			if (string.IsNullOrEmpty(code))
			{
				throw new NullReferenceException("code");
			}

			Code = code;
		}


		//////////////////////////////////////////////////////////////////////
		/// <summary>
		/// The unique ID for this particular carrier.
		/// </summary>
		public string Code
		{
			get;
			private set;
		}


		//////////////////////////////////////////////////////////////////////
		/// <summary>
		/// The name of this carrier, to display to the user.
		/// </summary>
		public string Name
		{
			get;
			set;
		}


		//////////////////////////////////////////////////////////////////////
		/// <summary>
		/// The URL used to get package/shipment information, with {0} as the token for the package or shipment number.
		/// </summary>
		public string Url
		{
			get;
			set;
		}


		//////////////////////////////////////////////////////////////////////
		public string GetUrl(string packageNumber)
		{
			return string.Format(Url, packageNumber);
		}
	}
}
