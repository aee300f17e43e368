/*
 * Data-contract type carrying a flag and a text value, which start as true and "Hello ", and
 * serializes both through their public properties.
 */
using System.Runtime.Serialization;

namespace Elvetix.Contracts
{
	[DataContract]
	public class CompositeType
	{
		bool boolValue = true;
		string stringValue = "Hello ";

		[DataMember]
		public bool BoolValue
		{
			get
			{
				return boolValue;
			}
			set
			{
				boolValue = value;
			}
		}

		[DataMember]
		public string StringValue
		{
			get
			{
				return stringValue;
			}
			set
			{
				stringValue = value;
			}
		}
	}
}
