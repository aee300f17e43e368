' Loads the client's stored options into this options form when it is built, adds a language
' picker created in code, and writes the control values back when SaveConfiguration is called. The
' constructor's order matters: designer controls are created first, InitializeOptionSettings fills
' them from the client settings, the language controls are then placed relative to the large-font
' checkbox, and InitResourceStrings runs last to replace the captions with localized text. The
' language is stored in a separate app settings object that is saved at once, while every other
' option is written to the object returned by GetClientSettings.
Imports Elvetix.Contracts.Data.Asset
Imports Elvetix.Core.Configuration
Imports System.ComponentModel
Imports Elvetix.Resources.Core
Imports System.Globalization
Imports System.Linq

Partial Public Class ElvetixOptions

    ''' <summary>
    ''' These three controls are created in the constructor rather than by the designer, so they are
    ''' Nothing until it runs.
    ''' </summary>
    Protected lblLanguage As Infragistics.Win.Misc.UltraLabel
    Protected cboLanguage As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Protected lblRequiresRestart As Infragistics.Win.Misc.UltraLabel

    Public Sub New()
        MyBase.New
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.Font = ElriNor.Core.GlobalLibrary.UserFont

        'fill options values
        InitializeOptionSettings
        'fill screen properties
        Me.cboDefaultStatusRecUpd.AccessibleName = "Default Status on Receive Update Screen"
        Me.cboDefaultStatusSort.AccessibleName = "Default Status on Sort Screen"
        Me.rbDefaultScreenRecUpd.AccessibleName = "Set Receive Update as Initial Screen"
        Me.rbDefaultScreenSort.AccessibleName = "Set Sort as Initial Screen"
        ' The receive button's text set here is replaced by a resource string in
        ' InitResourceStrings, so only the sort button keeps its screen name.
        Me.rbDefaultScreenRecUpd.Text = ElriNor.Core.ZenneRixData.GetClientSettingsPerScreen(DesktopClientProcessType.Receive).ScreenName
        Me.rbDefaultScreenSort.Text = ElriNor.Core.ZenneRixData.GetClientSettingsPerScreen(DesktopClientProcessType.SortBagOut).ScreenName

        'fill cboLanguage and current language
        lblLanguage = New Infragistics.Win.Misc.UltraLabel
        ' Placed 6 pixels below LargeFontCheckBox, which needs InitializeComponent to have already
        ' positioned that checkbox.
        lblLanguage.Location = New Point(LargeFontCheckBox.Left, LargeFontCheckBox.Bottom + 6)
        lblLanguage.Text = "Language*:"
        lblLanguage.AutoSize = True

        cboLanguage = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        ' The combo and the restart label share the language label's top, at fixed x offsets of 70
        ' and 185 inside the group box.
        cboLanguage.Location = New Point(70, lblLanguage.Top)
        cboLanguage.Width = 100
        ' DropDownList allows no typed text, so Value can only be Nothing or one of the culture
        ' names added below.
        cboLanguage.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList

        lblRequiresRestart = New Infragistics.Win.Misc.UltraLabel
        lblRequiresRestart.Location = New Point(185, lblLanguage.Top)
        lblRequiresRestart.Text = "*Requires Restart"
        lblRequiresRestart.AutoSize = True

        ' The first entry has a Nothing value and stands for the default language.
        cboLanguage.ValueList.ValueListItems.Add(Nothing, Elvetix.Resources.Core.ResourceValuesContext.Instance.GetString("default"))

        Dim infoList As List(Of Elvetix.Resources.Core.LocalResourceInfo) = Elvetix.Resources.Core.ResourceHelper.GetAvailableResourceInfo(GetType(Elvetix.DesktopClient.Resources.RTemplate).Assembly).ToList()
        ' Sorting happens before the loop, so the combo lists languages in the comparer's order.
        infoList.Sort(New Elvetix.Resources.Core.LocalResourceInfoComparer())

        For Each info As Elvetix.Resources.Core.LocalResourceInfo In infoList
            Try
                ' GetCultureInfo throws for a name it does not recognize, and the empty catch then
                ' drops that entry from the list.
                Dim culture As CultureInfo = CultureInfo.GetCultureInfo(info.ToString())
                cboLanguage.ValueList.ValueListItems.Add(info.ToString(), culture.EnglishName)
            Catch ex As Exception
                ' pass
            End Try
        Next info

        gbDisplayOptions.Controls.Add(lblLanguage)
        gbDisplayOptions.Controls.Add(cboLanguage)
        gbDisplayOptions.Controls.Add(lblRequiresRestart)

        Dim settings = New Elvetix.Core.Configuration.AppSettings.SpeedConsoleAppSettings()
        ' An empty or missing stored language maps to Nothing, which selects the default entry.
        cboLanguage.Value = If(String.IsNullOrEmpty(settings.Language), Nothing, settings.Language)

        ' Runs after the fixed captions above have been set, so its localized texts take their
        ' place.
        InitResourceStrings()
    End Sub

    Private Sub InitResourceStrings()
        lblLanguage.Text = ResourceValuesContext.Instance.GetString("language") & "*:"
        lblRequiresRestart.Text = "*" & ResourceValuesContext.Instance.GetString("requires_restart")
        ElvetixOptionGroupBox.Text = ResourceValuesContext.Instance.GetString("elvetix_options")
        SortLabel.Text = ResourceValuesContext.Instance.GetString("sort") & ":"
        RecVerLabel.Text = ResourceValuesContext.Instance.GetString("receive_verify") & ":"
        EnableItemHistoryCheckBox.Text = ResourceValuesContext.Instance.GetString("opt_enable_item_history_panel")
        IntrusiveFlagCheckBox.Text = ResourceValuesContext.Instance.GetString("opt_enable_intrusive_flags")
        CustomCarrierCheckBox.Text = ResourceValuesContext.Instance.GetString("opt_enable_custom_carrier")
        rbDefaultScreenRecUpd.Text = ResourceValuesContext.Instance.GetString("receive_verify")
        DefaultStatusLabel.Text = ResourceValuesContext.Instance.GetString("default_status") & ":"
        gbDisplayOptions.Text = ResourceValuesContext.Instance.GetString("display_options")
        ' The large-font option is marked inline because it also takes effect only after a
        ' restart.
        LargeFontCheckBox.Text = ResourceValuesContext.Instance.GetString("opt_use_large_font") & "   *" & ResourceValuesContext.Instance.GetString("requires_restart") & "*"
        LargeIconMenuCheckBox.Text = ResourceValuesContext.Instance.GetString("opt_use_large_icons_in_menu")
        LargeIconToolbarCheckBox.Text = ResourceValuesContext.Instance.GetString("opt_use_large_icons_on_toolbar")
    End Sub

    ''' <summary>
    ''' Clearing the other button keeps at most one default screen selected; the sort handler below
    ''' mirrors this one.
    ''' </summary>
    Private Sub ReceiveRadioButton_CheckedChanged(sender As Object, e As EventArgs) Handles rbDefaultScreenRecUpd.CheckedChanged
        If rbDefaultScreenRecUpd.Checked Then
            rbDefaultScreenSort.Checked = False
        End If
    End Sub

    Private Sub SortRadioButton_CheckedChanged(sender As Object, e As EventArgs) Handles rbDefaultScreenSort.CheckedChanged
        If rbDefaultScreenSort.Checked Then
            rbDefaultScreenRecUpd.Checked = False
        End If
    End Sub

    Private Sub InitializeOptionSettings()
        Dim varSetting As String

        ' In the designer the method returns before any data access, which leaves the controls
        ' empty.
        If TalriTia.Core.Utils.VSHelper.IsInDesignMode Then
            Return
        End If
        Dim _cs = ElriNor.Core.ZenneRixData.GetClientSettings()
        'fill screen option's checkboxes
        varSetting = _cs.Main.DefaultScreen
        ' Only "Sort", in any letter case, selects the sort screen; any other value, including an
        ' empty one, selects receive.
        If String.Equals(varSetting, "Sort", StringComparison.OrdinalIgnoreCase) Then
            Me.rbDefaultScreenSort.Checked = True
        Else
            Me.rbDefaultScreenRecUpd.Checked = True
        End If

        'fill cboStatus
        Dim dtStatus As DataTable = Nothing
        dtStatus = ElriNor.Core.ZenneRixData.GetStatuses()
        ' A blank first entry in each status combo allows no default status to be chosen.
        cboDefaultStatusRecUpd.Items.Add(Nothing, String.Empty)
        cboDefaultStatusSort.Items.Add(Nothing, String.Empty)

        ' Both combos get the same list, and each row must have a StatusName column.
        For Each dRow As DataRow In dtStatus.Rows
            cboDefaultStatusRecUpd.Items.Add(dRow("StatusName"))
            cboDefaultStatusSort.Items.Add(dRow("StatusName"))
        Next

        EnableItemHistoryCheckBox.Checked = _cs.Main.ScanHistoryEnabled
        IntrusiveFlagCheckBox.Checked = _cs.Main.AreFlagsIntrusive
        ' The saved statuses are assigned only after the items are added.
        cboDefaultStatusRecUpd.Text = _cs.Receive.DefaultStatus
        cboDefaultStatusSort.Text = _cs.Sort.DefaultStatus
        LargeIconToolbarCheckBox.Checked = _cs.Main.LargeIconToolbarEnabled
        LargeIconMenuCheckBox.Checked = _cs.Main.LargeIconMenuEnabled
        LargeFontCheckBox.Checked = _cs.Main.LargeFontEnabled
        CustomCarrierCheckBox.Checked = _cs.Main.CarrierEnabled
        cbAdvRelsEnabled.Checked = _cs.Main.AdvancedRelationshipsEnabled
    End Sub

    ''' <summary>
    ''' Only the language is explicitly saved here; the other options are assigned to the client
    ''' settings object, and this method never calls a save on it.
    ''' </summary>
    Public Sub SaveConfiguration()
        Dim _cs = ElriNor.Core.ZenneRixData.GetClientSettings()

        ' save new language
        Dim settings = New Elvetix.Core.Configuration.AppSettings.SpeedConsoleAppSettings()
        ' Convert.ToString turns the default entry's Nothing into an empty string, which the
        ' constructor maps back to Nothing.
        settings.Language = Convert.ToString(Me.cboLanguage.Value)
        settings.Save()

        'save screen options
        If rbDefaultScreenSort.Checked = True Then
            _cs.Main.DefaultScreen = "Sort"
        Else
            _cs.Main.DefaultScreen = "Receive"
        End If

        'save default status values
        ElriNor.Core.ZenneRixData.GetClientSettings().Receive.DefaultStatus = cboDefaultStatusRecUpd.Text
        ElriNor.Core.ZenneRixData.GetClientSettings().Sort.DefaultStatus = cboDefaultStatusSort.Text
        ElriNor.Core.ZenneRixData.GetClientSettings().Main.LargeIconToolbarEnabled = LargeIconToolbarCheckBox.Checked
        ElriNor.Core.ZenneRixData.GetClientSettings().Main.LargeIconMenuEnabled = LargeIconMenuCheckBox.Checked
        ElriNor.Core.ZenneRixData.GetClientSettings().Main.LargeFontEnabled = LargeFontCheckBox.Checked
        ElriNor.Core.ZenneRixData.GetClientSettings().Main.CarrierEnabled = CustomCarrierCheckBox.Checked
        ElriNor.Core.ZenneRixData.GetClientSettings().Main.AreFlagsIntrusive = IntrusiveFlagCheckBox.Checked
        ElriNor.Core.ZenneRixData.GetClientSettings().Main.ScanHistoryEnabled = EnableItemHistoryCheckBox.Checked

        ' The processor reloads only when the option goes from off to on. For example, stored
        ' False and checked True clears the cache, reloads the relationships and enables it.
        ' Stored True and checked True does nothing. Unchecked always disables it.
        If cbAdvRelsEnabled.Checked Then
            If ElriNor.Core.ZenneRixData.GetClientSettings().Main.AdvancedRelationshipsEnabled <> cbAdvRelsEnabled.Checked Then
                ElriNor.Core.ZenneRixData.ClearAdvancedRelationships
                AdvRelProcessor.SetRelationships(ElriNor.Core.ZenneRixData.GetAdvancedRelationships())
                AdvRelProcessor.Enabled = True
            End If
        Else
            AdvRelProcessor.Enabled = False
        End If
        ' The setting is written last so the comparison above still sees the stored value.
        ElriNor.Core.ZenneRixData.GetClientSettings().Main.AdvancedRelationshipsEnabled = cbAdvRelsEnabled.Checked
    End Sub

    Private Sub ElvetixOptionGroupBox_Click(sender As Object, e As EventArgs) Handles ElvetixOptionGroupBox.Click

    End Sub

End Class
