/*
 * Returns a request identifier and a sign-in URL, both as strings.
 */
namespace Elvetix.Desktop.Core.Dtos
{
    public class InitiateSsoResultDto
    {
        public string RequestId { get; set; }

        public string SignInUrl { get; set; }
    }
}
