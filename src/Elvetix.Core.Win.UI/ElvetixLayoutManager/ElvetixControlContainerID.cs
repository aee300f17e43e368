namespace Elvetix.Core.Win.UI.ElvetixLayoutManager
{
    /// <summary>
    /// Values follow declaration order, so add new members only at the end.
    /// </summary>
    public enum ElvetixControlContainerID
    {
        None,
        Main,
        ItemVars,
        HistoryVars,

        // Names the VB screens use (IntraControlContainerID).
        MainData = Main,
        ItemVariables = ItemVars
    }
}
