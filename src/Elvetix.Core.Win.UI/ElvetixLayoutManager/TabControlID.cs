namespace Elvetix.Core.Win.UI.ElvetixLayoutManager
{
    /// <summary>
    /// None is 0, the value of an unset tab ID.
    /// </summary>
    public enum TabControlID
    {
        None,

        RecipientLocation,
        MainPanel,

        // Name the VB screens use (IntraLayoutManager.TabControlID).
        RecipLocTypeTabs = RecipientLocation
    }
}
