/*
 * Contract for a layout-managed control. Its Properties slot is read or written through
 * CaptureProperties and two ApplyProperties overloads, beside Lock/Unlock and settable visibility
 * and sizing flags. ID and BaseControl are read-only.
 */
using System.Windows.Forms;

namespace Elvetix.Core.Win.UI.ElvetixLayoutManager
{
    public interface IElvetixControl
    {
        ElvetixControlLayoutProperties Properties { get; set; }
        ElvetixControlID ID { get; }
        string FriendlyName { get; set; }
        bool CanSetVisibility { get; set; }
        bool CanSizeVertically { get; set; }
        bool CanSizeHorizontally { get; set; }
        bool IsVisible { get; set; }
        Control BaseControl { get; }

        ElvetixControlLayoutProperties CaptureProperties();
        void ApplyProperties();
        void ApplyProperties(ElvetixControlLayoutProperties properties);

        void Unlock();
        void Lock();
    }
}
