/*
 * Serializable options for a recipient import: the import type, whether recipients absent from the
 * imported list are deleted, and the profile the import runs under.
 */
using System.Runtime.Serialization;
using System.ServiceModel;

namespace Elvetix.Contracts.Data.Recipient
{
    [DataContract]
    public class RecipientImportSettings
    {
        [DataMember]
        public RecipientImportType RecipImportType
        {
            get;
            set;
        }

        [DataMember]
        public bool DeleteRecipsNotInList
        {
            get;
            set;
        }

        [DataMember]
        public int ProfileID
        {
            get;
            set;
        }

        /// <summary>
        /// Sets nothing, so DeleteRecipsNotInList starts false, ProfileID 0 and the import type at
        /// its enum default.
        /// </summary>
        public RecipientImportSettings()
        {
        }
    }
}
