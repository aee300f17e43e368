/*
 * Defines a serializable remoting exception that adds no data of its own. Every constructor,
 * including the serialization one, and GetObjectData pass straight through to RemotingException,
 * so it travels across remoting and serialization boundaries exactly like its base.
 */
using System;
using System.Runtime.Remoting;
using System.Runtime.Serialization;

namespace TalriTia.Windows.Runtime.Remoting
{
    [Serializable]
    public class SecureRemotingException : RemotingException
    {
        public SecureRemotingException()
            : base()
        {
        }

        public SecureRemotingException(String message)
            : base(message)
        {
        }

        public SecureRemotingException(String message, Exception innerException)
            : base(message, innerException)
        {
        }


        /// <summary>
        /// Required so the formatter can rebuild the exception when it is deserialized.
        /// </summary>
        protected SecureRemotingException(SerializationInfo info, StreamingContext context) : base(info, context) { }

        /// <summary>
        /// There are no extra fields to write, so only the base data is stored.
        /// </summary>
        public override void GetObjectData(SerializationInfo info, StreamingContext context)
        {
          base.GetObjectData(info, context);
        }
    }

}
