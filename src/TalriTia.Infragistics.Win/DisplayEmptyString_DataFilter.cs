/*
 * Editor data filter that hides values on display: any non-null value going from editor to display
 * becomes an empty string and is marked handled, while null values and conversions in every other
 * direction pass through unchanged.
 */
using System;
using Infragistics.Win;

namespace TalriTia.Infragistics.Win
{
    public class DisplayEmptyString_DataFilter : IEditorDataFilter
    {
        public DisplayEmptyString_DataFilter()
        {
        }

        #region IEditorDataFilter Members

        public object Convert(EditorDataFilterConvertArgs conversionArgs)
        {
            if (conversionArgs.Direction == ConversionDirection.EditorToDisplay)
            {
                // check for null
                if (conversionArgs.Value == null)
                    return conversionArgs.Value;
                else
                {
                    conversionArgs.Handled = true;
                    return string.Empty;
                }
            }
            else
                return conversionArgs.Value;
        }

        #endregion

        public bool UseFriendlyDateFormat
        {
            get;
            set;
        }
    }
}
