/*
 * Finds an item's position by searching the inner construct list.
 */
namespace Elvetix.Core.Templates
{
    public partial class ValueConstructCollection
    {
        public int IndexOf(IValueConstruct item)
        {
            return _lsConstructs.IndexOf(item);
        }
    }
}
