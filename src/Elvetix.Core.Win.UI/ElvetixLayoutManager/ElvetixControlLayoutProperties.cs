using System.Drawing;
using System.Windows.Forms;

namespace Elvetix.Core.Win.UI.ElvetixLayoutManager
{
    /// <summary>
    /// The saved place of one control: its container, bounds, anchor, visibility, tab order and
    /// z-order.
    /// </summary>
    public class ElvetixControlLayoutProperties
    {
        public ElvetixControlLayoutProperties()
        {
            Visible = true;
            TabStop = true;
        }

        public ElvetixControlLayoutProperties(ElvetixControlLayoutProperties properties)
        {
            ParentID = properties.ParentID;
            Location = properties.Location;
            Size = properties.Size;
            Anchor = properties.Anchor;
            Visible = properties.Visible;
            TabIndex = properties.TabIndex;
            TabStop = properties.TabStop;
            ZOrder = properties.ZOrder;
        }

        public ElvetixControlContainerID ParentID { get; set; }
        public Point Location { get; set; }
        public Size Size { get; set; }
        public AnchorStyles Anchor { get; set; }
        public bool Visible { get; set; }
        public int TabIndex { get; set; }
        public bool TabStop { get; set; }

        /// <summary>
        /// The control's index among its parent's controls; 0 is the front.
        /// </summary>
        public int ZOrder { get; set; }
    }
}
