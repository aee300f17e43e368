/*
 * Holds a login outcome: session id, expiry time, username, optional profile, role names and user
 * type.
 */
using System;

namespace Elvetix.Desktop.Core.Dtos
{
    public class LoginResultDto
    {
        public string SessionId { get; set; }

        public DateTime Expires { get; set; }

        public string Username { get; set; }

        public int? ProfileId { get; set; }

        public string[] Roles { get; set; }

        public string UserType { get; set; }
    }
}
