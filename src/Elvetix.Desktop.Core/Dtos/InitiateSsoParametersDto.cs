/*
 * Bundles a client name, optional profile and client type defaulting to 0.
 */
namespace Elvetix.Desktop.Core.Dtos
{
    public class InitiateSsoParametersDto
    {
        public string ClientName { get; set; }

        public int? ProfileId { get; set; }

        public int? ClientType { get; set; } = 0;
    }
}
