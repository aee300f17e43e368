/*
 * Serializable carrier for a test failure message. The message is set only through the
 * constructor.
 */
using System.Runtime.Serialization;

namespace Elvetix.Core.ServiceAccounts
{
    [DataContract]
    public class ServiceAccountTestException
    {
        public ServiceAccountTestException(string message)
        {
            Message = message;
        }

        [DataMember]
        public string Message { get; private set; }
    }
}
