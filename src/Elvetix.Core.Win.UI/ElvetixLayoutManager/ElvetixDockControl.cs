using Infragistics.Win.UltraWinDock;

namespace Elvetix.Core.Win.UI.ElvetixLayoutManager
{
    /// <summary>
    /// A docked pane of the main dock manager, whose state the dock layout of a layout holds.
    /// </summary>
    public class ElvetixDockControl
    {
        public ElvetixDockControl(ElvetixDockControlID id, DockableControlPane controlPane)
        {
            ID = id;
            ControlPane = controlPane;
            FriendlyName = id.ToString();
        }

        public ElvetixDockControlID ID { get; private set; }
        public string FriendlyName { get; set; }
        public DockableControlPane ControlPane { get; private set; }
    }

    /// <summary>
    /// Asks the screen for the pane of a dock control that it has not created yet; the handler
    /// sets ControlPane when it creates one.
    /// </summary>
    public class DockControlInitArgs
    {
        public DockControlInitArgs(ElvetixDockControlID id)
        {
            ID = id;
        }

        public ElvetixDockControlID ID { get; private set; }
        public DockableControlPane ControlPane { get; set; }
    }

    public delegate void DockControlInitializeEventHandler(DockControlInitArgs e);
}
