using Elvetix.Core.Utilities;

namespace Elvetix.Core.WinMo.ExpressDeployment
{
    public enum ExpressDeploymentType
    {
        NULL = 0,
        SQL,
        __Last_ExpressDeploymentType
    }
}
