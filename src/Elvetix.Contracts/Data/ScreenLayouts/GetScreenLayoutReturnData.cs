/*
 * Serializable result of fetching a screen layout: its ID, its layout bytes and an image byte
 * array.
 */
using System.Runtime.Serialization;
using System.ServiceModel;

namespace Elvetix.Contracts.Data.ScreenLayouts
{
    [DataContract]
    public class GetScreenLayoutReturnData
    {
        [DataMember]
        public int Id
        {
            get;
            set;
        }

        [DataMember]
        public byte[] LayoutData
        {
            get;
            set;
        }
        
        [DataMember]
        public byte[] Image
        {
            get;
            set;
        }
    }

}
