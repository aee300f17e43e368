Imports Elvetix.Core.Configuration.Settings
Imports System.Windows.Forms
Imports ElriNor.Core
Imports Intra.Resources.Core

''' <summary>
''' Configuration settings for WebCamera feature.
''' </summary>
Public Class WebCameraOptions 

#Region "Boilerplate"

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        Font = GlobalLibrary.UserFont

        ' Add any initialization after the InitializeComponent() call.
        InitializeOptionSettings()
        ' Runs after the designer, replacing its English checkbox text with the localized string.
        InitResourceStrings()
    End Sub

    Private Sub InitResourceStrings()
        EnableWebCameraCheckBox.Text = ResourceValuesContext.Instance.GetString("enable_web_camera")
    End Sub

    Private Sub InitializeOptionSettings()
        EnableWebCameraCheckBox.Checked = ZenneRixData.GetClientSettings().Misc.WebCameraEnabled
    End Sub

    Private Sub WebCameraOptions_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub

#End Region

#Region "Saving"

    Public Sub SaveConfiguration()
        ' Writes back the same Misc.WebCameraEnabled flag the constructor read, so an unchanged
        ' box saves its loaded value.
        ZenneRixData.GetClientSettings().Misc.WebCameraEnabled = EnableWebCameraCheckBox.Checked
    End Sub

#End Region

End Class
