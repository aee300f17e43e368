/*
 * Reports app version, hosting environment and a web API flag; three constants list environment
 * strings.
 */
namespace Elvetix.Desktop.Core.Dtos
{
    public class ServiceInformationDto
    {
        public const string ENV_AZURE = "azure";
        public const string ENV_ONPREM = "onprem";
        public const string ENV_DEV = "dev";

        public string AppVersion { get; set; }

        public string HostingEnvironment { get; set; }

        public bool UseWebApi { get; set; }
    }
}
