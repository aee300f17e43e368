/*
 * Generic contract with one Merge method taking a TProp value.
 */
namespace Elvetix.Core.Win.UI.ElvetixLayoutManager
{
    public interface IElvetixMergeable<TProp>
    {
        void Merge(TProp properties);
    }
}
