namespace Elvetix.Core.Configuration.Settings
{
	/// <summary>
	/// Inherit is zero, so an unset value defers to another setting; the stored numbers are
	/// explicit and must not be renumbered.
	/// </summary>
	public enum DesktopClientDelegatedSsoBrowserType
	{
		Inherit = 0,
		Embedded = 1,
		SystemDefault = 2,

		// Other names of the members above.
		ControllableBrowser = Embedded,
		SystemBrowser = SystemDefault
	}
}
