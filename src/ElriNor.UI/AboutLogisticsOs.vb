' An About dialog that shows the application version, an operating system description, the target
' framework name, the machine name and a website link, with its captions taken from localized
' resource strings. The constructor sets the icon, logo and framework name, then applies the
' localized captions, then restyles each control placed directly on the form. Captions must be set
' before the restyling because buttons are upper-cased from whatever text they hold at that
' moment. The Load handler fills the version, OS, machine and link fields. The two click handlers
' launch external programs.
Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinEditors
Imports Elvetix.Core.Win.UI
Imports Intra.Resources.Core
Imports ElriNor.Core

Public Class AboutLogisticsOs

    Public Sub New(Optional ByVal currDirectory As String = Nothing)

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        Me.Icon = LogisticsOsResourceHelper.Icons.LogisticsOsDesktopClient

        ' The framework name comes from the TargetFrameworkAttribute on this form's assembly.
        ' First() throws if the assembly has no such attribute.
        Me.TargetFrameworkVersionOutput.Text = Me.GetType.Assembly.GetCustomAttributes(True).OfType(Of System.Runtime.Versioning.TargetFrameworkAttribute)().First().FrameworkDisplayName

        Me.OkButton.StyleSetName = "PrimaryButton"

        pbLogo.Image = LogisticsOsResourceHelper.LogisticsOs_Logo_SingleLine
        Me.BackColor = Color.White
        ' This runs before the appearance loop so that the localized button captions are the ones
        ' that get upper-cased.
        InitResourceStrings()

        ' Only direct children of the form are visited. Controls inside containers keep their
        ' designer styling.
        For Each ctl As Control In Me.Controls
            SetControlAppearance(ctl)
        Next

    End Sub

    Private Sub InitResourceStrings()
        With ResourceValuesContext.Instance

            Me.Text = .GetString("title_about")
            ' A colon is appended to each field caption so the resource strings themselves hold no
            ' punctuation.
            VersionLabel.Text = .GetString("version") + ":"
            OsLabel.Text = .GetString("os") + ":"
            TargetFrameworkVersionLabel.Text = .GetString("netframework") + ":"
            CompLabel.Text = .GetString("station_name") + ":"
            WebLabel.Text = .GetString("website") + ":"

            OkButton.Text = .GetString("button_close")
            LogfileButton.Text = .GetString("show_event_log")
            CopyrightText.Value = .GetString("logisticsos_copyright")

        End With
    End Sub

    ''' <summary>
    ''' The first matching type check wins. Text editors and combo editors are matched on purpose
    ''' and left unchanged, so they never fall through to a later branch.
    ''' </summary>
    Private Sub SetControlAppearance(ParamArray controls As Control())
        For Each ctl As Control In controls
            If TypeOf ctl Is UltraTextEditor Then

            ElseIf TypeOf ctl Is UltraLabel Then
                Dim lbl As UltraLabel = CType(ctl, UltraLabel)
                lbl.UseAppStyling = False
                lbl.Appearance.ForeColor = ZenneRixUiHelper.ThemeColors.Black
                lbl.Appearance.FontData.Name = "Segoe UI"

            ElseIf TypeOf ctl Is UltraButton Then
                Dim b As UltraButton = CType(ctl, UltraButton)
                b.UseAppStyling = True
                ' Upper-casing uses the current culture. Running this twice has no further effect.
                b.Text = b.Text.ToUpper
            ElseIf TypeOf ctl Is UltraComboEditor Then

            ElseIf TypeOf ctl Is UltraCheckEditor Then
                Dim cb As UltraCheckEditor = CType(ctl, UltraCheckEditor)
                cb.UseAppStyling = False
                cb.Appearance.ForeColor = ZenneRixUiHelper.ThemeColors.White
                ' The fore colour is set on both the Infragistics appearance and the base control
                ' so the text colour matches whichever one is rendered.
                ctl.ForeColor = ZenneRixUiHelper.ThemeColors.White

                cb.UseFlatMode = DefaultableBoolean.True
                cb.UseOsThemes = DefaultableBoolean.[False]

            End If

        Next
    End Sub

    ''' <summary>
    ''' The name is chosen from Platform and then the Version numbers. For example, Win32NT 6.1
    ''' gives "Win 7/Server 2008 R2", and major 10 gives "Unknown". A major of 5 or 6 with an
    ''' unlisted minor matches no case and returns Nothing.
    ''' </summary>
    Public Function GetOSVersion() As String
        Dim osStr As String = Nothing

        ' Get the Operating System object.
        Dim osInfo As System.OperatingSystem

        osInfo = System.Environment.OSVersion
        ' Determine the platform identifier and version number.
        Select Case osInfo.Platform
            Case System.PlatformID.Win32S
                osStr = "Win 3.1"
            Case System.PlatformID.Win32Windows
                Select Case osInfo.Version.Minor
                    Case 0
                        osStr = "Win95"
                    Case 10
                        osStr = "Win98"
                    Case 90
                        osStr = "WinME"
                    Case Else
                        osStr = "Unknown"
                End Select
            Case System.PlatformID.Win32NT
                Select Case osInfo.Version.Major
                    Case 3
                        osStr = "NT 3.51"
                    Case 4
                        osStr = "NT 4.0"
                    Case 5
                        Select Case osInfo.Version.Minor
                            Case 0
                                osStr = "Win2000"
                            Case 1
                                osStr = "WinXP"
                            Case 2
                                osStr = "Win 2003/XP64/2003 R2"
                        End Select
                    Case 6
                        Select Case osInfo.Version.Minor
                            Case 0
                                osStr = "Vista/Server 2008"
                            Case 1
                                osStr = "Win 7/Server 2008 R2"
                        End Select
                    Case Else
                        osStr = "Unknown"
                End Select
            Case System.PlatformID.WinCE
                osStr = "Win CE"
            Case Else
                osStr = "Unknown"
        End Select

        Return osStr
    End Function

    Private Sub AboutLogisticsOs_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.VersionOutput.Text = GlobalLibrary.GetAppVersionString()
        ' For version 6.1.7601.0 the result is "Win 7/Server 2008 R2 v.6.1 Build: 7601 rev. 0". A
        ' Nothing name concatenates as empty text, so the output then starts with " v.".
        Me.OsOutput.Text = GetOSVersion() + " v." + System.Environment.OSVersion.Version.Major.ToString() + "." + System.Environment.OSVersion.Version.Minor.ToString() + " Build: " + System.Environment.OSVersion.Version.Build.ToString + " rev. " + System.Environment.OSVersion.Version.Revision.ToString
        Me.CompOutput.Text = System.Environment.MachineName.ToString


        ' The click handler opens whatever this text holds, so changing the displayed link also
        ' changes where it leads.
        WebLink.Text = "https://vendor.example"
    End Sub

    Private Sub WebLink_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles WebLink.LinkClicked
        ' The link text is handed to the shell, which opens it with the system's default handler.
        System.Diagnostics.Process.Start(Me.WebLink.Text)
    End Sub

    Private Sub LogfileButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogfileButton.Click
        Try
            ' This starts the Event Viewer console from the system directory with the "/s"
            ' argument. Any failure is reported to the user in a message box and is not rethrown.
            System.Diagnostics.Process.Start(System.Environment.SystemDirectory + "\eventvwr.msc", "/s")
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show("The system cannot find the specified file, or you do not have permission to view that file.  Access Denied.", "Error Loading Event Viewer", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error, System.Windows.Forms.MessageBoxDefaultButton.Button1)
        End Try
    End Sub
End Class
