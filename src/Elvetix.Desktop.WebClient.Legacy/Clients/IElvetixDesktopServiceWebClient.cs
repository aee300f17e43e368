/*
 * Contract for a client that uploads an asset file described by its request arguments.
 */
using Elvetix.Desktop.WebClient.Legacy.Requests.Shared;

namespace Elvetix.Desktop.WebClient.Legacy.Clients
{
    public interface IElvetixDesktopServiceWebClient
    {
        void UploadFile(AssetFileUploadRequestArgs args);
    }
}
