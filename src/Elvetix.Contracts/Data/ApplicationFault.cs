/*
 * Fault payload holding one message string; the internal field itself is the serialized member,
 * exposed under the name Message, while the public property only reads it.
 */
using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data
{
    [DataContract(Namespace = "urn:brivobex:intra:faults")]
    public class ApplicationFault
    {
        [DataMember(Name="Message")]
        internal string _message;

        public ApplicationFault(string message)
        {
            _message = message;
        }

        public string Message
        {
            get
            {
                return _message;
            }
        }
    }
}
