/*
 * Thin WCF proxy for IIntraStreamService whose operations forward straight to Channel with no
 * retry or exception handling, so any communication fault reaches the caller. Owner links the
 * proxy to its ZenneRixServiceClientsManager, though no method here reads it.
 */
#region Using

using System;
using System.IO;
using System.ServiceModel;
using System.ServiceModel.Channels;
using Elvetix.Contracts.Data.Asset;
using Elvetix.Contracts.Services;

#endregion // Using


namespace Elvetix.Wcf.Client.Proxies
{
    public class ZenneRixStreamServiceClient : ClientBase<IIntraStreamService>, IIntraStreamService
    {
        #region Private Members

        private ZenneRixServiceClientsManager _owner;

        #endregion // Private Members

        #region Constructor

        /// <summary>
        /// Binding and address pass straight to ClientBase; Owner stays null until assigned.
        /// </summary>
        public ZenneRixStreamServiceClient(Binding binding, EndpointAddress remoteAddress)
            : base(binding, remoteAddress)
        {
        }

        #endregion // Constructor


        #region Properties

        public ZenneRixServiceClientsManager Owner
        {
            get => this._owner;
            internal set
            {
                // Only code in this assembly can set Owner, and a null value is refused.
                if (value == null) throw new ArgumentNullException("owner");
                this._owner = value;
            }
        }

        #endregion // Properties

        #region Public Methods

        public Stream GetAssetFile(int id)
        {
            return Channel.GetAssetFile(id);
        }

        public void Test(int id)
        {
            Channel.Test(id);
        }

        #endregion // Public Methods

    }
}
