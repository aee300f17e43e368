/*
 * Ranks desktop relationships only by whether they have any actions: one with actions is greater
 * than one without.
 */
using System;
using System.Collections.Generic;

namespace Elvetix.Core.AdvancedRelationships.Desktop
{
    public class AdvRelDesktopPriorityComparer : IComparer<AdvancedRelationshipDesktop>
    {
        private const int X_GREATER = 1;
        private const int Y_GREATER = -1;
        private const int EQUAL = 0;

        #region IComparer<AdvancedRelationshipDesktop> Members
        public int Compare(AdvancedRelationshipDesktop x, AdvancedRelationshipDesktop y)
        {
            if ((x.Actions.Count <= 0) && (y.Actions.Count > 0))
            {
                return Y_GREATER;
            }
            else if ((x.Actions.Count > 0) && (y.Actions.Count <= 0))
            {
                return X_GREATER;
            }
            else 
            {
                // Both have actions or both have none, whatever the counts: 3 actions against 1
                // compare equal.
                return EQUAL;
            }
        }
        #endregion

    }
    }
