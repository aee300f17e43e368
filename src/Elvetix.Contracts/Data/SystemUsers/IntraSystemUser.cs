/*
 * Service-account record holding name, password and user type; LastModified has no DataMember and
 * is therefore not part of the serialized contract.
 */
using System;
using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.SystemUsers
{
    [DataContract]
    public class IntraSystemUser
    {
        public IntraSystemUser()
        {
            
        }

        /// <summary>
        /// copy constructor
        /// </summary>
        /// <param name="systemUser"></param>
        public IntraSystemUser(IntraSystemUser systemUser)
        {
            // Copies all four properties, LastModified included, so a copy keeps the timestamp
            // that serialization would drop; systemUser must not be null.
            this.Username = systemUser.Username;
            this.Password = systemUser.Password;
            this.SystemUserType = systemUser.SystemUserType;
            this.LastModified = systemUser.LastModified;
        }

        [DataMember]
        public string Username { get; set; }
                                 
        [DataMember]
        public string Password { get; set; }

        [DataMember]
        public IntraSystemUserType SystemUserType { get; set; }

        public DateTime LastModified { get; set; }
    }
}
