' Builds the main window. After designer setup it aliases the designer's toolbar manager and
' status bar, applies theme, user font and icon, and hands the form and message box manager to
' shared helpers. It then updates the splash text, builds the toolbars, applies the client
' icon-size settings and shows the version, before calling PreLoad.
Imports Infragistics.Win.UltraWinToolbars
Imports Intra.Resources
Imports Intra.Resources.Core
Imports ElriNor.Core
Imports Elvetix.Core.Configuration.Settings
Imports Elvetix.Core.Win.UI
Imports ElriNor.UI

Partial Public Class MainForm
	Inherits System.Windows.Forms.Form

	Private sFormCaption As String = ResourceValuesContext.Instance.GetString("app_name")
	Private intraScreensToolbar As UltraToolbar = Nothing
	Private _ignoreToolClickCount As Integer = 0

	Friend WithEvents IntraToolbarManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
	Friend WithEvents IntraStatusBar As Infragistics.Win.UltraWinStatusBar.UltraStatusBar

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()
		' These aliases are Nothing until set here, and every later step uses them, so this must
		' directly follow InitializeComponent.
		IntraToolbarManager = ElvetixToolbarManager
		IntraStatusBar = ElvetixStatusBar

		ZenneRixUiHelper.ApplyControlTheme(Me)
		' The font must be set before the toolbar appearance copies its name and size below.
		Font = Core.GlobalLibrary.UserFont
		Icon = My.Resources.scldesktop

		ElriNor.UI.AdvRelProcessor.MainForm = Me
		Core.MessageBoxHelper.Manager = UltraMessageBoxManager1
		ElriNor.Main.UpdateSplashStatusText(ResourceValuesContext.Instance.GetString("splash_loading_controls") & "...")
		Visible = False
		InitToolBars()
		Infragistics.Win.UltraWinGrid.Resources.Customizer.SetCustomizedString("ColumnChooserButtonToolTip", "Field Selector")
		Dim oClientSettings As ClientSettings = ZenneRixData.GetClientSettings()
		With IntraToolbarManager
			.UseLargeImagesOnMenu = oClientSettings.Main.LargeIconMenuEnabled
			.UseLargeImagesOnToolbar = oClientSettings.Main.LargeIconToolbarEnabled
			.Appearance.FontData.Name = Font.Name
			.Appearance.FontData.SizeInPoints = Font.SizeInPoints
		End With
		IntraStatusBar.Panels("Version").Text = ElriNor.Main.GetAppVersionString()

		' PreLoad runs last, once toolbars and settings are applied.
		PreLoad()
	End Sub

End Class
