namespace Elvetix.Core.Win.UI.ElvetixLayoutManager
{
    /// <summary>
    /// None is 0, the value of an unset splitter ID.
    /// </summary>
    public enum SplitterControlID
    {
        None,

        RecipientManifest
    }
}
