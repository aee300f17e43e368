/*
 * File kinds for email, numbered implicitly from None at zero to BarcodeImage at four.
 */
using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.Email
{
    [DataContract]
    public enum IntraFileType
    {
        [EnumMember]
        None,
        [EnumMember]
        Signature,
        [EnumMember]
        Photo,
        [EnumMember]
        AssetFile,
        [EnumMember]
        BarcodeImage
    }
}
