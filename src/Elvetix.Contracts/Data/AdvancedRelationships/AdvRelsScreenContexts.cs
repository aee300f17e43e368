using System;

namespace Elvetix.Contracts.Data.AdvancedRelationships
{
    /// <summary>
    /// Describes when an adv rels should be executed. Multiple contexts can be specified, so should be a flag enum.
    /// </summary>
    [Flags]
    public enum AdvRelsScreenContexts
    {
        /// <summary>
        /// This should not really be used in the final, but it is here to
        /// differentiate a big fat nothing from "Not specified" default.
        /// </summary>
        Any = 0,
        /// <summary>
        /// Receive / Update screen.
        /// </summary>
        ReceiveUpdate = 1,
        /// <summary>
        /// Sort scree.
        /// </summary>
        Sort = 2,
        /// <summary>
        /// Delivery screen.
        /// </summary>
        Delivery = 4,
        /// <summary>
        /// To-Do list screen.
        /// </summary>
        ToDo = 8,
        /// <summary>
        /// Signature screen.
        /// </summary>
        Signature = 16,
        /// <summary>
        /// Item vars form.
        /// </summary>
        ItemVars = 32,
        /// <summary>
        /// Login screen.
        /// </summary>
        Login = 64,
        /// <summary>
        /// Main menu screen.
        /// </summary>
        Main = 128,
        /// <summary>
        /// Sync screen.
        /// </summary>
        Sync = 256,
    }
}
