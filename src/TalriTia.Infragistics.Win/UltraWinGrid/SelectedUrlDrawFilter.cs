using System.Drawing;
using Infragistics.Win;
using Infragistics.Win.UltraWinGrid;

namespace TalriTia.Infragistics.Win.UltraWinGrid
{
    /// <summary>
    /// Draws the text of URL cells in the link colour, and in a row that is selected or active in
    /// the given colour (by default the highlight text colour), so the link stays readable on the
    /// selection background.
    /// </summary>
    public class SelectedUrlDrawFilter : IUIElementDrawFilter
    {
        private readonly Color _selectedColor;

        public SelectedUrlDrawFilter()
            : this(SystemColors.HighlightText)
        {
        }

        public SelectedUrlDrawFilter(Color selectedColor)
        {
            _selectedColor = selectedColor;
        }

        public bool DrawElement(DrawPhase drawPhase, ref UIElementDrawParams drawParams)
        {
            if (drawPhase == DrawPhase.BeforeDrawChildElements)
            {
                UltraGridRow row = drawParams.Element.GetContext(typeof(UltraGridRow)) as UltraGridRow;

                drawParams.AppearanceData.ForeColor = row != null && row.IsActiveOrSelected() ? _selectedColor : SystemColors.HotTrack;
            }

            return false;
        }

        public DrawPhase GetPhasesToFilter(ref UIElementDrawParams drawParams)
        {
            if (drawParams.Element is global::Infragistics.Win.FormattedLinkLabel.TextSectionUIElement)
            {
                return DrawPhase.BeforeDrawChildElements;
            }

            return DrawPhase.None;
        }
    }
}
