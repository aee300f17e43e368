/*
 * Action that stores a purchase order number, which may hold tokens, in the Misc1 slot. When run,
 * it returns that number with its tokens replaced, or null when no number is set. It is offered
 * only on the desktop receive-update and sort screens.
 */
using Elvetix.Core.AdvancedRelationships.Desktop;
using Elvetix.Core.ObjectSerializer;
using System;

namespace Elvetix.Core.AdvancedRelationships.ActionType
{
    [AdvRelAction(AdvRelsActionType.Fenvivik_LoadPurchaseOrder, "Load Purchase Order", "Load Purchase Order")]
    [DesktopAdvRelAction(AdvRelsDesktopScreenContexts.ReceiveUpdate | AdvRelsDesktopScreenContexts.Sort)]
    [SerializableObject]
    public class Fenvivik_LoadPurchaseOrderAction : AdvRelAction
    {
        #region Constructors
        public Fenvivik_LoadPurchaseOrderAction()
        {
        }
        #endregion

        #region Properties
        [SerializableProperty]
        public string PoNumber
        {
            get { return this.Misc1; }
            set { this.Misc1 = value; }
        }
        #endregion

        #region Methods
        public string ProcessAction()
        {
            // An unset or empty number returns null before any token replacement is attempted.
            if (string.IsNullOrEmpty(this.PoNumber))
            {
                return null;
            }
            return ReplaceTokens(this.PoNumber, true);
        }
        #endregion
    }
}
