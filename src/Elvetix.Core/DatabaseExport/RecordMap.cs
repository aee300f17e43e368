/*
 * Pairs an IComparison with the name of a value column. It only holds the two values and has no
 * logic of its own.
 */
namespace Elvetix.Core.DatabaseExport
{
    public class RecordMap
    {
        public RecordMap(IComparison comparison, string valueColumn)
        {
            this.Comparison = comparison;
            this.ValueColumn = valueColumn;
        }

        public IComparison Comparison { get; set; }
        public string ValueColumn { get; set; }
    }
}
