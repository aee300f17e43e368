' A Windows Forms options panel. Its constructor applies the user font after designer setup. Its
' Load handler then hides the four link labels and the four Tconf labels.
Imports System.Windows.Forms
Imports ElriNor.Core

Public Class SystemOptions

#Region "Boilerplate"

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' Assigned after InitializeComponent, so the user font replaces any font the designer set,
        ' and child controls that inherit the font pick it up.
        Font = GlobalLibrary.UserFont

        ' Add any initialization after the InitializeComponent() call.
        InitializeOptionSettings()
    End Sub

    Private Sub InitializeOptionSettings()

    End Sub

    Private Sub SystemOptions_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' These controls start hidden, so the panel shows none of them when it first appears.
        LoginLink.Visible = False
        Tconf1Label.Visible = False
        Tconf2Label.Visible = False
        Tconf3Label.Visible = False
        Tconf4Label.Visible = False
        SigPadLink.Visible = False
        WebCamLink.Visible = False
        PrinterLink.Visible = False
    End Sub

    Public Sub SaveConfiguration()

    End Sub

    Private Sub WebCamLink_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles WebCamLink.LinkClicked
    End Sub

    Private Sub SigPadLink_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles SigPadLink.LinkClicked
    End Sub

    Private Sub PrinterLink_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles PrinterLink.LinkClicked
    End Sub

    Private Sub LoginLink_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LoginLink.LinkClicked
    End Sub

#End Region

End Class
