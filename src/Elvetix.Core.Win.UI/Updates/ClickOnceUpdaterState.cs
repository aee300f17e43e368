namespace Elvetix.Core.Win.UI.Updates
{
    /// <summary>
    /// states of the ClickOnce updater
    /// </summary>
    public enum ClickOnceUpdaterState
    {
        /// <summary>
        /// None is the default before any update has started; the last three values are end states.
        /// </summary>
        None,
        BeforeUpdating,
        Updating,
        Cancelling,
        Cancelled,
        Completed,
        Errored
    }
}
