/*
 * Holds quick-search options: item variable ids with one filter value to match against them, plus
 * a list of profile ids.
 */
using System;

namespace Elvetix.Contracts.Data.Search
{
    public class AddSearchBuilderQueryOptions
    {
        public Int32[] QuickSearchItemVarIds { get; set; }

        public String QuickSearchItemVarFilterValue { get; set; }

        public Int32[] QuickSearchProfileIds { get; set; }
    }
}
