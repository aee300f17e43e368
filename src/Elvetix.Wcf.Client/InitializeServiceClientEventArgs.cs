using System;

namespace Elvetix.Wcf.Client
{
    /// <summary>
    /// Raised by ZenneRixServiceClientsManager when it needs a client of ServiceClientType; the
    /// handler builds it and hands it back in NewServiceClient.
    /// </summary>
    public class InitializeServiceClientEventArgs : EventArgs
    {
        public InitializeServiceClientEventArgs(Type serviceClientType)
        {
            ServiceClientType = serviceClientType;
        }

        public Type ServiceClientType { get; private set; }

        public object NewServiceClient { get; set; }
    }
}
