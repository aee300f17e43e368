/*
 * Screen layout kinds from None = 0 to Base = 4, with later names aliasing the earlier values.
 */
namespace Elvetix.Core.Win.UI.ElvetixLayoutManager
{
    public enum LayoutType
    {
        None,
        ReceiveUpdateScreen,
        SortScreen,
        ToDoScreen,
        Base,

        // Names the VB screens use (IntraLayoutManager.LayoutType).
        Receive = ReceiveUpdateScreen,
        Sort = SortScreen,
        ToDo = ToDoScreen
    }
}
