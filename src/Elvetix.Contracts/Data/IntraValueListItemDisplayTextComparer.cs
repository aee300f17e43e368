/*
 * Orders value-list items by display text using culture-sensitive string comparison, in which a
 * null text sorts before any other.
 */
using System.Collections.Generic;

namespace Elvetix.Contracts.Data
{
    public class IntraValueListItemDisplayTextComparer : IComparer<IntraValueListItem>
    {
        #region IComparer<IntraValueListItem> Members

        public int Compare(IntraValueListItem x, IntraValueListItem y)
        {
            return string.Compare(x.DisplayText, y.DisplayText);
        }

        #endregion
    }
}
