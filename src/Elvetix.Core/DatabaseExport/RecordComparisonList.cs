/*
 * Combines comparisons with AND: a row matches only if every item matches. Evaluation stops at the
 * first miss, and an empty list matches every row.
 */
using System.Collections.Generic;

namespace Elvetix.Core.DatabaseExport
{
    public class RecordComparisonList : List<IComparison>, IComparison
    {
        public bool IsMatch(Dictionary<string, string> values)
        {
            if (this.Count == 0) return true;

            foreach(var item in this)
            {
                if (item.IsMatch(values) == false)
                    return false;
            }
            return true;
        }
    }
}
