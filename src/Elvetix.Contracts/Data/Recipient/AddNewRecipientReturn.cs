/*
 * Data contract that carries the result of adding a recipient back to the caller: the new
 * recipient's ID, its record and a group-user ID, all set after construction.
 */
using System.Runtime.Serialization;
using System.ServiceModel;

namespace Elvetix.Contracts.Data.Recipient
{
    [DataContract]
    public class AddNewRecipientReturn
    {
        [DataMember]
        public int RecipientID
        {
            get;
            set;
        }

        [DataMember]
        public RecipientRecord Recipient
        {
            get;
            set;
        }

        [DataMember]
        public int GroupUserID
        {
            get;
            set;
        }

        public AddNewRecipientReturn()
        { }
    }
}
