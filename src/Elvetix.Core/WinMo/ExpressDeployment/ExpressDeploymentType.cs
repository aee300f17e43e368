using Elvetix.Core.Utilities;

namespace Elvetix.Core.WinMo.ExpressDeployment
{
    public enum ExpressDeploymentType
    {
        NULL = 0,
        SQL,
        ProcessLauncher = 2,
        __Last_ExpressDeploymentType
    }
}

namespace Elvetix.Core.WinMo.ExpressDeployment
{
    /// <summary>What the handheld does with a downloaded file (stored as its number).</summary>
    public enum WebDownloadHHAction
    {
        None = 0,
        Execute
    }
}
