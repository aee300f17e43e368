' Mirrors two print-label flags from the client settings, one for sorting and one for receive
' verification, on two checkboxes. The constructor sets the font, loads both flags and then
' localizes the captions. SaveConfiguration writes the checkbox states back, so edits stay on the
' page until it is called. Two buttons select other pages in the hosting option dialog's tree, but
' both are hidden at load.
Imports Intra.Resources.Core
Imports ElriNor.Core

Public Class PostSortOptions
    Inherits ElriNor.UI.BaseOption

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.Font = Core.GlobalLibrary.UserFont
        InitializeOptionSettings()

        InitResourceStrings()
    End Sub

    Private Sub InitResourceStrings()
        EnablePostLabelMakerCheckBox.Text = ResourceValuesContext.Instance.GetString("opt_run_labels_after_sort")
        EnableRPostLabelMakerCheckBox.Text = ResourceValuesContext.Instance.GetString("opt_run_labels_after_receive_verify")
    End Sub

    Private Sub InitializeOptionSettings()
        ' Both navigation buttons are hidden here, so their click handlers can run only if
        ' something shows the buttons again.
        LabelOptionsButton.Hide()
        ReportLabelOptionsButton.Hide()

        EnablePostLabelMakerCheckBox.Checked = ZenneRixData.GetClientSettings().Sort.PrintLabelEnabled
        EnableRPostLabelMakerCheckBox.Checked = ZenneRixData.GetClientSettings().Receive.PrintLabelEnabled
    End Sub

    Private Sub LabelOptionsButton_Click(sender As Object, e As EventArgs) Handles LabelOptionsButton.Click
        ' The parent form must be an IntraOptionDialog, or CType throws InvalidCastException.
        CType(Me.ParentForm, IntraOptionDialog).OptionTree.Nodes("LabelDes").Selected = True
    End Sub

    Private Sub ReportOptionsButton_Click(sender As Object, e As EventArgs) Handles ReportLabelOptionsButton.Click
        CType(Me.ParentForm, IntraOptionDialog).OptionTree.Nodes("Reports").Selected = True
    End Sub

    Public Sub SaveConfiguration()
        ZenneRixData.GetClientSettings().Sort.PrintLabelEnabled = EnablePostLabelMakerCheckBox.Checked
        ZenneRixData.GetClientSettings().Receive.PrintLabelEnabled = EnableRPostLabelMakerCheckBox.Checked
    End Sub

    Private Sub ReportLabel_Click(sender As Object, e As EventArgs) Handles ReportLabelOptionsButton.Click
        CType(Me.ParentForm, IntraOptionDialog).OptionTree.Nodes("Reports").Selected = True
    End Sub
End Class
