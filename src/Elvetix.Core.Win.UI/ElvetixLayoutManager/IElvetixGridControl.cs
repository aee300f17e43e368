/*
 * Grid contract that adds a GridID key, a display name and the underlying WinForms control to
 * generic capture and apply.
 */
using System.Windows.Forms;

namespace Elvetix.Core.Win.UI.ElvetixLayoutManager
{
    public interface IElvetixGridControl : IElvetixPropertiesControl<ElvetixGridProperties>
    {
        GridID ID { get; }
        string FriendlyName { get; set; }
        Control BaseControl { get; }
    }
}
