using System;
using System.Collections.Generic;


namespace Elvetix.Core.ExternalCarriers
{
	/// <summary>
	/// A collection of ExternalCarrierInfo objects.
	/// </summary>
	[Obsolete("Use carrier url service instead.")]
	public class ExternalCarrierInfoCollection : List<ExternalCarrierInfo>
	{
		/////////////////////////////////////////////////////////////////////
		/// <summary>
		/// Gets the index of an ExternalCarrierInfo object with the specified carrier code from the collection.
		/// </summary>
		public int IndexOf(string carrierCode)
		{
			// This is a linear search that ignores case. It returns the first match, so a
			// duplicate code is never reached, and -1 means not found.
			for (int i = 0; i < Count; i++)
			{
				if (String.Equals(this[i].Code, carrierCode, StringComparison.OrdinalIgnoreCase))
				{
					return i;
				}
			}

			return -1;
		}


		/////////////////////////////////////////////////////////////////////
		/// <summary>
		/// Gets the ExternalCarrierInfo object with the specified carrier code from the collection.
		/// </summary>
		public ExternalCarrierInfo this[string carrierCode]
		{
			get
			{
				int index = IndexOf(carrierCode);
				if (index >= 0)
				{
					// The int indexer on the base List is used here, not this string indexer.
					return this[index];
				}

				// An unknown code gives null rather than throwing.
				return null;
			}
		}
	}
}
