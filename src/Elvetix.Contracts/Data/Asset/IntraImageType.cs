/*
 * Kinds of saved image. LayoutData has no EnumMember and shares the value 3 with ScreenLayout, so
 * the two compare equal.
 */
using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.Asset
{
    /// <summary>
    /// Type of image being saved.
    /// </summary>
    [DataContract]
    public enum IntraImageType
    {
        [EnumMember]
        None = 0,
        [EnumMember]
        Photo = 1,
        [EnumMember]
        Signature = 2,
        [EnumMember]
        ScreenLayout = 3,
        LayoutData = ScreenLayout
    }
}
