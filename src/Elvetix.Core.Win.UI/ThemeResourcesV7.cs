/*
 * Gives the UI one place to fetch themed images. Every property here only returns the member of
 * NewThemeResourcesV7 that it names, so nothing is loaded, cached or resized in this file. Main
 * menu images live in MainMenuIcons and map to the 32x32 resources. Button images live in
 * ButtonIcons and map to the 24x24 ones. Most icons come in colour variants named by suffix (Red,
 * Light, Dark, and once Blue), and not every icon has each variant, so a caller must pick one that
 * exists here. Renaming a resource breaks the matching getter at compile time.
 */
using System;
using System.Drawing;
using Elvetix.Core.Win.UI.Properties;

namespace Elvetix.Core.Win.UI
{
    /// <summary>
	/// Contains references to theme-ized resources
	/// </summary>
	public static class ThemeResourcesV7
	{
		/// <summary>
		/// Exposed under the logo name, but reads the white 256x256 icon resource.
		/// </summary>
		public static Image GarteTec_Logo_256x256 {
			get { return NewThemeResourcesV7.GarteTecIcon_White_256x256; }
		}

		#region Common Icons

		/// <summary>
		/// A shared image that belongs to neither a menu nor a button size; the resource name
		/// carries no size.
		/// </summary>
		public static Image Progress_Indicator_White {
			get { return NewThemeResourcesV7.Progress_Indicator_White; }
		}

		#endregion

		#region Main Menu Icons

		/// <summary>
		/// Each getter here forwards to a resource whose name ends in _32x32, and the suffix before
		/// that selects the colour variant.
		/// </summary>
		public static class MainMenuIcons
		{
			#region Receiving & Verify

			/// <summary>
			/// The property says Receive_Verify but the resource says only Receive, so searching by
			/// resource name will not find this property.
			/// </summary>
			public static Image Receive_Verify_Red {
				get { return NewThemeResourcesV7.Receive_Red_32x32; }
			}

			public static Image Receive_Verify_Light {
				get { return NewThemeResourcesV7.Receive_Light_32x32; }

			}

			#endregion

			#region Sort & Multi-Sort

			public static Image Sort_Red {
				get { return NewThemeResourcesV7.Sort_Red_32x32; }
			}

			public static Image Sort_Light {
				get { return NewThemeResourcesV7.Sort_Light_32x32; }
			}

			/// <summary>
			/// Single sort and multi sort have their own resources, separate from the Sort pair
			/// above.
			/// </summary>
			public static Image Single_Sort_Red {
				get { return NewThemeResourcesV7.SingleSort_Red_32x32; }
			}

			public static Image Single_Sort_Light {
				get { return NewThemeResourcesV7.SingleSort_Light_32x32; }
			}

			public static Image Multi_Sort_Red {
				get { return NewThemeResourcesV7.MultiSort_Red_32x32; }
			}

			public static Image Multi_Sort_Light {
				get { return NewThemeResourcesV7.MultiSort_Light_32x32; }
			}

			#endregion

			#region Scan Search

			public static Image Search_Red {
				get { return NewThemeResourcesV7.Search_Red_32x32; }
			}

			public static Image Search_Light {
				get { return NewThemeResourcesV7.Search_Light_32x32; }
			}

			/// <summary>
			/// Search is one of the few icons here with all three variants: Red, Light and Dark.
			/// </summary>
			public static Image Search_Dark
			{
				get { return NewThemeResourcesV7.Search_Dark_32x32; }
			}

			#endregion

			#region Screen Layouts

			public static Image ScreenLayouts_Red {
				get { return NewThemeResourcesV7.ScreenLayouts_Red_32x32; }
			}

			public static Image ScreenLayouts_Light {
				get { return NewThemeResourcesV7.ScreenLayouts_Light_32x32; }
			}

			#endregion

			#region Screen Designer (Start/Edit)

			/// <summary>
			/// Start has Red, Light and Dark variants, while the Stop pair below has only Light and
			/// Dark.
			/// </summary>
			public static Image StartScreenDesigner_Red {
				get { return NewThemeResourcesV7.StartScreenDesigner_Red_32x32; }
			}

			public static Image StartScreenDesigner_Light {
				get { return NewThemeResourcesV7.StartScreenDesigner_Light_32x32; }
			}

			public static Image StartScreenDesigner_Dark {
				get { return NewThemeResourcesV7.StartScreenDesigner_Dark_32x32; }
			}

			#endregion

			#region Screen Designer (Stop/Exit)

			/// <summary>
			/// There is no Red variant for the stop icon, so a caller that used Red for start must
			/// use Light or Dark here.
			/// </summary>
			public static Image StopScreenDesigner_Light
			{
				get { return NewThemeResourcesV7.StopScreenDesigner_Light_32x32; }
			}

			public static Image StopScreenDesigner_Dark
			{
				get { return NewThemeResourcesV7.StopScreenDesigner_Dark_32x32; }
			}

			#endregion

			#region Manifest Report

			/// <summary>
			/// Forwards to the plain Report resources, not to ones named Manifest.
			/// </summary>
			public static Image Manifest_Report_Red {
				get { return NewThemeResourcesV7.Report_Red_32x32; }
			}

			public static Image Manifest_Report_Light {
				get { return NewThemeResourcesV7.Report_Light_32x32; }
			}

			#endregion

			#region Print Label

			/// <summary>
			/// Forwards to the Label resources, not to ones named PrintLabel.
			/// </summary>
			public static Image PrintLabel_Red {
				get { return NewThemeResourcesV7.Label_Red_32x32; }
			}

			public static Image PrintLabel_Light {
				get { return NewThemeResourcesV7.Label_Light_32x32; }
			}

			#endregion

			#region Label Designer

			public static Image LabelDesigner_Red {
				get { return NewThemeResourcesV7.LabelDesigner_Red_32x32; }
			}

			public static Image LabelDesigner_Light {
				get { return NewThemeResourcesV7.LabelDesigner_Light_32x32; }
			}

			#endregion

			#region To-Do's

			public static Image ToDo_Red {
				get { return NewThemeResourcesV7.ToDo_Red_32x32; }
			}

			public static Image ToDo_Light {
				get { return NewThemeResourcesV7.ToDo_Light_32x32; }
			}

			#endregion

			#region Reset

			/// <summary>
			/// From here on, most icons come only as Dark and Light, with no Red variant.
			/// </summary>
			public static Image Reset_Dark {
				get { return NewThemeResourcesV7.Reset_Dark_32x32; }
			}

			public static Image Reset_Light {
				get { return NewThemeResourcesV7.Reset_Light_32x32; }
			}

			#endregion

			#region Sign Out

			public static Image LogOut_Dark {
				get { return NewThemeResourcesV7.LogOut_Dark_32x32; }
			}

			public static Image LogOut_Light {
				get { return NewThemeResourcesV7.LogOut_Light_32x32; }
			}

			#endregion

			#region Exit

			public static Image Exit_Dark {
				get { return NewThemeResourcesV7.Exit_Dark_32x32; }
			}

			public static Image Exit_Light {
				get { return NewThemeResourcesV7.Exit_Light_32x32; }
			}

			#endregion

			#region Preferences

			public static Image Preferences_Dark {
				get { return NewThemeResourcesV7.Preferences_Dark_32x32; }
			}

			public static Image Preferences_Light {
				get { return NewThemeResourcesV7.Preferences_Light_32x32; }
			}

			#endregion

			#region Settings

			public static Image Settings_Dark
			{
				get { return NewThemeResourcesV7.Settings_Dark_32x32; }
			}

			public static Image Settings_Light
			{
				get { return NewThemeResourcesV7.Settings_Light_32x32; }
			}

			#endregion

			#region Save

			public static Image Save_Dark
			{
				get { return NewThemeResourcesV7.Save_Dark_32x32; }
			}

			public static Image Save_Light
			{
				get { return NewThemeResourcesV7.Save_Light_32x32; }
			}

			#endregion

			#region Table with Clock icon

			/// <summary>
			/// The property and the resource are named Database, while the region describes the
			/// picture as a table with a clock.
			/// </summary>
			public static Image Database_Dark
			{
				get { return NewThemeResourcesV7.Database_Dark_32x32; }
			}

			public static Image Database_Light
			{
				get { return NewThemeResourcesV7.Database_Light_32x32; }
			}

			#endregion

			#region Full Screen Mode

			public static Image FullScreenMode_Dark
			{
				get { return NewThemeResourcesV7.FullScreenMode_Dark_32x32; }
			}

			public static Image FullScreenMode_Light
			{
				get { return NewThemeResourcesV7.FullScreenMode_Light_32x32; }
			}

			#endregion

			#region File icon

			public static Image File_Dark
			{
				get { return NewThemeResourcesV7.File_Dark_32x32; }
			}

			public static Image File_Light
			{
				get { return NewThemeResourcesV7.File_Light_32x32; }
			}

			#endregion

			

			#region Submit

			/// <summary>
			/// Submit is the only icon with a Blue variant alongside Light and Dark.
			/// </summary>
			public static Image Submit_Light {
				get { return NewThemeResourcesV7.Submit_Light_32x32; }
			}

			public static Image Submit_Blue {
				get { return NewThemeResourcesV7.Submit_Blue_32x32; }
			}

			public static Image Submit_Dark {
				get { return NewThemeResourcesV7.Submit_Dark_32x32; }
			}

			#endregion

			#region Clear All

			public static Image ClearAll_Dark {
				get { return NewThemeResourcesV7.ClearAll_Dark_32x32; }
			}

			public static Image ClearAll_Light {
				get { return NewThemeResourcesV7.ClearAll_Light_32x32; }
			}

			#endregion

			#region Flags

			public static Image Flags_Dark
			{
				get { return NewThemeResourcesV7.Flags_Dark_32x32; }
			}

			public static Image Flags_Light
			{
				get { return NewThemeResourcesV7.Flags_Light_32x32; }
			}

			#endregion

			#region Printer

			public static Image Printer_Dark
			{
				get { return NewThemeResourcesV7.Printer_Dark_32x32; }
			}

			public static Image Printer_Light
			{
				get { return NewThemeResourcesV7.Printer_Light_32x32; }
			}

			#endregion
		}

		#endregion

		#region Button Icons

		/// <summary>
		/// Forwards in the same way as MainMenuIcons, but to the _24x24 resources and only in the
		/// Light variant, so a variant that exists at 32x32 may be missing here.
		/// </summary>
		public static class ButtonIcons
		{
			#region Clear All

			public static Image ClearAll_Light {
				get { return NewThemeResourcesV7.ClearAll_Light_24x24; }
			}

			#endregion

			#region Submit

			public static Image Submit_Light {
				get { return NewThemeResourcesV7.Submit_Light_24x24; }
			}

			#endregion

			#region Search

			public static Image Search_Light {
				get { return NewThemeResourcesV7.Search_Light_24x24; }
			}

			#endregion

			#region Save

			public static Image Save_Light {
				get { return NewThemeResourcesV7.Save_Light_24x24; }
			}

			#endregion

			#region OTSUM/MAWB
			
			/// <summary>
			/// The region name OTSUM/MAWB is kept as written; this pair forwards to the AssignTo
			/// and UnassignFrom resources.
			/// </summary>
			public static Image AssignTo_Light {
				get { return NewThemeResourcesV7.AssignTo_Light_24x24; }
			}

			/// <summary>
			/// The property spells UnAssign with a capital A and the resource spells Unassign with
			/// a lower-case a; each spelling must stay as it is for this to compile.
			/// </summary>
			public static Image UnAssignFrom_Light {
				get { return NewThemeResourcesV7.UnassignFrom_Light_24x24; }
			}

			#endregion

			#region Open

			/// <summary>
			/// Open exists only as a button icon; MainMenuIcons has no Open property.
			/// </summary>
			public static Image Open_Light {
				get { return NewThemeResourcesV7.Open_Light_24x24; }
			}

			#endregion
		}

		#endregion
	}
}
