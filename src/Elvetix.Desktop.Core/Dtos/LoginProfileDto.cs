/*
 * Describes one login profile: name, description, id, color, password-reset flag and optional
 * login-method and browser-type codes.
 */
namespace Elvetix.Desktop.Core.Dtos
{
    public class LoginProfileDto
    {
        public string Name { get; set; }

        public string Description { get; set; }

        public int ProfileId { get; set; }

        public string Color { get; set; }

        public bool ForgotMyPasswordEnabled { get; set; }

        public int? LoginMethod { get; set; }

        public int? DelegatedSsoBrowserType { get; set; }
    }
}
