namespace Elvetix.Core.Win.UI {
	/// <summary>
	/// The icon fonts of IconFontHelper.GetIcon; each stands for the key prefix of its icons.
	/// </summary>
	public enum IconFont {
		FontAwesomeRegular,
		FontAwesomeSolid,
		FontAwesomeLight,
		FontAwesomeBrand
	}

	/// <summary>
	/// Regular style icons by name (FaChartLine is "far-chart-line"); the value is the glyph's code.
	/// </summary>
	public enum FontAwesomeRegularIcon {
		FaChartLine = 0xF201
	}
}
