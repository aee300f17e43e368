using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.Asset
{
    /// <summary>
    /// Describes the method by which a unique asset ID is generated. 
    /// </summary>
    [DataContract]
    public enum UniqueAssetGenerationMethod
    {
        /// <summary>
        /// Defaults to the Sequence option.
        /// </summary>
        [EnumMember]
        Default = 0,
        /// <summary>
        /// A random string of alphanumeric chars is generated to create a unique asset.
        /// </summary>
        [EnumMember]
        RandomAlphaNumeric = 1,
        /// <summary>
        /// A random string of only numbers is generated to create a unique asset.
        /// </summary>
        [EnumMember]
        RandomNumeric = 2,
        /// <summary>
        /// A new unique asset ID is generated based off of the next sequence number.
        /// </summary>
        [EnumMember]
        Sequence = 3,
    }
}
