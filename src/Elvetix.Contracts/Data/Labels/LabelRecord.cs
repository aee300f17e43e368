using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.Labels
{
    /// <summary>
    /// A label design stored on the server; Data holds the saved label file.
    /// An Id of zero or below marks a label not yet stored.
    /// </summary>
    [DataContract]
    public class LabelRecord
    {
        [DataMember]
        public int Id { get; set; }

        [DataMember]
        public string Name { get; set; }

        [DataMember]
        public string Description { get; set; }

        [DataMember]
        public byte[] Data { get; set; }
    }
}
