' Builds and themes the About dialog, which shows the application version, the Windows version,
' the target framework, the machine name and a support link, and can open the Windows Event
' Viewer. The constructor styles each direct child control, reads the target framework from
' assembly attributes, applies theme colours and then loads localized labels. The Load handler
' fills the runtime values afterwards, using GetOSVersion for the readable Windows name.
Imports ElriNor.Core
Imports Elvetix.Core.Win.UI
Imports Intra.Resources.Core

Public Class AboutIntra

#Region " Service Declarations "
#End Region

#Region " Methods - Contructors "
    ''' <summary>
    ''' The currDirectory parameter is never read in this constructor.
    ''' </summary>
    Public Sub New(Optional ByVal currDirectory As String = Nothing)
        InitializeComponent()
        Me.Icon = SharedResourceHelper.Icons.ElriNor

        Dim ctl As Control
        ' Only direct children of the form are styled; controls nested inside panels or group
        ' boxes keep their designer appearance.
        For Each ctl In Me.Controls
            SetControlAppearance(ctl)
        Next

        ' First() throws InvalidOperationException if the assembly carries no
        ' TargetFrameworkAttribute, so construction depends on that attribute being present.
        TargetFrameworkVersionOutput.Text = Me.GetType().Assembly.GetCustomAttributes(True).OfType(Of System.Runtime.Versioning.TargetFrameworkAttribute)().First().FrameworkDisplayName

        pbLogo.Image = ThemeResourcesV7.GarteTec_Logo_256x256
        BackColor = ZenneRixUiHelper.ThemeColors.Red
        CopyrightText.BackColor = ZenneRixUiHelper.ThemeColors.Red
        ' Localized strings are applied after styling, so the button texts assigned there replace
        ' whatever text SetControlAppearance saw and upper-cased.
        InitResourceStrings()
    End Sub
#End Region

#Region " Methods - Form and Control Event Handlers "
    Private Sub InitResourceStrings()
        Me.Text = ResourceValuesContext.Instance.GetString("title_about")
        ' Each label gets a colon appended to its resource value, so the resource entries
        ' themselves hold no trailing punctuation.
        VersionLabel.Text = ResourceValuesContext.Instance.GetString("version") & ":"
        OsLabel.Text = ResourceValuesContext.Instance.GetString("os") & ":"
        TargetFrameworkVersionLabel.Text = ResourceValuesContext.Instance.GetString("netframework") & ":"
        CompLabel.Text = ResourceValuesContext.Instance.GetString("station_name") & ":"
        WebLabel.Text = ResourceValuesContext.Instance.GetString("website") & ":"
        OkButton.Text = ResourceValuesContext.Instance.GetString("button_close")
        LogfileButton.Text = ResourceValuesContext.Instance.GetString("show_event_log")
        CopyrightText.Value = ResourceValuesContext.Instance.GetString("intra_copyright")
    End Sub

    ''' <summary>
    ''' Although it takes a ParamArray, the constructor passes one control per call. Controls are
    ''' matched by their exact editor type, and any other control type is left unchanged.
    ''' </summary>
    Private Sub SetControlAppearance(ByVal ParamArray controls() As Control)
        For Each ctrl As Control In controls
            If TypeOf ctrl Is Infragistics.Win.UltraWinEditors.UltraTextEditor Then
                Dim t As Infragistics.Win.UltraWinEditors.UltraTextEditor = ctrl
            ElseIf TypeOf ctrl Is Infragistics.Win.Misc.UltraLabel Then
                Dim l As Infragistics.Win.Misc.UltraLabel = ctrl
                ' App styling is turned off so that the explicit white foreground is not
                ' overridden by the application style.
                l.UseAppStyling = False
                l.Appearance.ForeColor = ZenneRixUiHelper.ThemeColors.White
                l.Appearance.FontData.Name = "Segoe UI"
            ElseIf TypeOf ctrl Is Infragistics.Win.Misc.UltraButton Then
                Dim button As Infragistics.Win.Misc.UltraButton = ctrl
                button.Appearance.ForeColor = ZenneRixUiHelper.ThemeColors.Dark_Gray
                button.Appearance.BorderColor = ZenneRixUiHelper.ThemeColors.Dark_Gray
                button.Appearance.BackColor = ZenneRixUiHelper.ThemeColors.White
                button.Appearance.FontData.Name = "Segoe UI"
                ' Upper-cases the text the button holds at this moment, which comes from the
                ' designer.
                button.Text = button.Text.ToUpper
            ElseIf TypeOf ctrl Is Infragistics.Win.UltraWinEditors.UltraComboEditor Then
                Dim c As Infragistics.Win.UltraWinEditors.UltraComboEditor = ctrl
            ElseIf TypeOf ctrl Is Infragistics.Win.UltraWinEditors.UltraCheckEditor Then
                Dim ck As Infragistics.Win.UltraWinEditors.UltraCheckEditor = ctrl
                ck.UseAppStyling = False
                ck.Appearance.ForeColor = ZenneRixUiHelper.ThemeColors.White
                ' The colour is set on both the editor appearance and the base control.
                ctrl.ForeColor = ZenneRixUiHelper.ThemeColors.White
                ck.UseFlatMode = Infragistics.Win.DefaultableBoolean.True
                ck.UseOsThemes = Infragistics.Win.DefaultableBoolean.False
            End If
        Next
    End Sub
#End Region

#Region " Methods - Private and Protected "
    ''' <summary>
    ''' Maps Environment.OSVersion to a readable name by platform, then by major and minor version.
    ''' For example, Win32NT 6.1 gives "Win 7/Server 2008 R2", and any major above 6 gives
    ''' "Unknown".
    ''' </summary>
    Public Function GetOSVersion() As String
        Dim returnVal As String = Nothing

        Select Case Environment.OSVersion.Platform
            Case PlatformID.Win32S
                returnVal = "Win 3.1"
            Case PlatformID.Win32Windows
                ' On the Win32Windows platform only the minor number tells releases apart: 0, 10
                ' and 90 map to named releases.
                Select Case Environment.OSVersion.Version.Minor
                    Case 0
                        returnVal = "Win95"
                    Case 10
                        returnVal = "Win98"
                    Case 90
                        returnVal = "WinME"
                    Case Else
                        returnVal = "Unknown"
                End Select
            Case PlatformID.Win32NT
                Select Case Environment.OSVersion.Version.Major
                    Case 3
                        returnVal = "NT 3.51"
                    Case 4
                        returnVal = "NT 4.0"
                    Case 5
                        ' A major version of 5 or 6 with a minor that is not listed leaves
                        ' returnVal as Nothing. The Load handler then shows only the " v." part
                        ' followed by the numbers.
                        Select Case Environment.OSVersion.Version.Minor
                            Case 0
                                returnVal = "Win2000"
                            Case 1
                                returnVal = "WinXP"
                            Case 2
                                returnVal = "Win 2003/XP64/2003 R2"
                        End Select
                    Case 6
                        Select Case Environment.OSVersion.Version.Minor
                            Case 0
                                returnVal = "Vista/Server 2008"
                            Case 1
                                returnVal = "Win 7/Server 2008 R2"
                        End Select
                    Case Else
                        returnVal = "Unknown"
                End Select
            Case PlatformID.WinCE
                returnVal = "Win CE"
            Case Else
                returnVal = "Unknown"
        End Select
        Return (returnVal)
    End Function
#End Region

#Region " Methods - Public "

#End Region

#Region " Methods - Event Handlers "
    Private Sub AboutIntra_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.VersionOutput.Text = GlobalLibrary.GetAppVersionString
        ' Joins the readable name with all four version parts. For example, version 6.1.7601.0 on
        ' NT shows "Win 7/Server 2008 R2 v.6.1 Build: 7601 rev. 0".
        Me.OsOutput.Text = Me.GetOSVersion + " v." + Environment.OSVersion.Version.Major.ToString + "." + Environment.OSVersion.Version.Minor.ToString + " Build: " + Environment.OSVersion.Version.Build.ToString + " rev. " + Environment.OSVersion.Version.Revision.ToString
        Me.CompOutput.Text = Environment.MachineName.ToString
        Me.WebLink.Text = "https://support.vendor.example"
    End Sub

    Private Sub WebLink_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles WebLink.LinkClicked
        ' Opens the link label's own text through Process.Start, so the shown text must be a
        ' target the system can open.
        System.Diagnostics.Process.Start(CType(sender, LinkLabel).Text)
    End Sub

    Private Sub LogfileButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogfileButton.Click
        Try
            ' Any failure, whether a missing snap-in or a permission error, falls into the catch
            ' and shows the same fixed English message instead of propagating.
            Process.Start(Environment.SystemDirectory + "\eventvwr.msc", "/s")
        Catch ex As Exception
            MessageBox.Show("The system cannot find the specified file, or you do not have permission to view that file.  Access Denied.", "Error Loading Event Viewer", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

#End Region

End Class
