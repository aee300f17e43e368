/*
 * Profile details exchanged over the service: name, description, numeric ID, a color held as text,
 * and whether users may reset their password through security questions.
 */
using System.Drawing;
using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data
{
    [DataContract]
    public class ProfileInfo
    {
        /// <summary>
        /// The image has no DataMember, so it is left out of the serialized contract and stays null
        /// on an object built by data-contract deserialization.
        /// </summary>
        Image _profileImage;

        public ProfileInfo()
        {
        }
        [DataMember]
        public string Name
        {
            set;
            get;
        }
        [DataMember]
        public string Description
        {
            set;
            get;
        }
        [DataMember]
        public int ProfileID
        {
            set;
            get;
        }
        [DataMember]
        public string Color
        {
            set;
            get;
        }

        /// <summary>
        /// Determines whether the user is able to reset his/her password by answering security questions.
        /// </summary>
        [DataMember]
        public bool ForgotMyPasswordEnabled
        {
            get;
            set;
        }

        public Image ProfileImage
        {
            get
            {
                return _profileImage;
            }
            set
            {
                _profileImage = value;
            }
        }
    }
}
