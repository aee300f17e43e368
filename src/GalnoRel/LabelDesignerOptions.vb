' Edits label designer preferences: whether a template label loads, and the default label size.
' The size is edited in a LabelSizeControl that pops up from a drop-down. Accepting updates the
' drop-down text, while cancelling reloads the saved size into the control. Values come from
' client settings at construction and are written back only by SaveConfiguration.
Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports ElriNor.Core
Imports Elvetix.Core.Configuration.Settings
Imports Elvetix.Core.Win.UI

Public Class LabelDesignerOptions

    Dim m_PageSizeArrayList As List(Of String)
    Dim popupContainer As UltraPopupControlContainer
    Dim ctlLabelSize As LabelSizeControl

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        popupContainer = New Infragistics.Win.Misc.UltraPopupControlContainer(components)
        ctlLabelSize = New LabelSizeControl()

        ZenneRixUiHelper.ApplyControlTheme(ctlLabelSize)

        ctlLabelSize.BorderStyle = BorderStyle.FixedSingle

        AddHandler ctlLabelSize.AcceptInput, AddressOf ctlLabelSize_AcceptInput
        AddHandler ctlLabelSize.CancelInput, AddressOf ctlLabelSize_CancelInput

        ' Once the size control is attached as the drop-down's popup, opening the drop-down shows
        ' it, and its Accept and Cancel handlers close it.
        popupContainer.PopupControl = ctlLabelSize
        defaultLabelSizeDropDown.PopupItem = popupContainer

        TableLayoutPanel1.SendToBack()

        ' This must run after ctlLabelSize is created, because it sets that control's size.
        InitializeOptions()
    End Sub

    Private Sub InitializeOptions()
        Dim clientSettings As ClientSettings
        clientSettings = ZenneRixData.GetClientSettings()

        ' Setting up designer preferences.
        Me.TemplateLabelCheckBox.Checked = clientSettings.Designer.LoadTemplateEnabled

        Dim size As Size
        size = New Size(clientSettings.Designer.DefaultLabelWidth, clientSettings.Designer.DefaultLabelHeight)

        ' The size is shown as "width x height", for example 200 x 100.
        defaultLabelSizeDropDown.Text = size.Width.ToString() & " x " & size.Height.ToString()
        defaultLabelSizeDropDown.Tag = defaultLabelSizeDropDown

        ctlLabelSize.LabelSize = size
    End Sub

    ''' <summary>
    ''' Divides each dimension by 100, for example 850 x 1100 becomes 8.5 x 11.
    ''' </summary>
    Private Function ConvertPaperSizeToInches(paperSize As System.Drawing.Size) As SizeF
        Return New SizeF(Convert.ToSingle(paperSize.Width / 100.0), Convert.ToSingle(paperSize.Height / 100.0))
    End Function

    Private Sub ctlLabelSize_AcceptInput(sender As Object, e As EventArgs)
        popupContainer.Close()
        defaultLabelSizeDropDown.Text = ctlLabelSize.LabelSize.Width.ToString() & " x " & ctlLabelSize.LabelSize.Height.ToString()
    End Sub

    ''' <summary>
    ''' Cancel drops unaccepted edits by reloading the saved size, and leaves the drop-down text
    ''' unchanged.
    ''' </summary>
    Private Sub ctlLabelSize_CancelInput(sender As Object, e As EventArgs)
        popupContainer.Close()
        Dim clientSettings As ClientSettings
        clientSettings = ZenneRixData.GetClientSettings()

        Dim size As Size
        size = New Size(clientSettings.Designer.DefaultLabelWidth, clientSettings.Designer.DefaultLabelHeight)


        ctlLabelSize.LabelSize = size
    End Sub


    ''' <summary>
    ''' Copies the checkbox state and the control's current size into the settings object that
    ''' GetClientSettings returns.
    ''' </summary>
    Public Sub SaveConfiguration()
        Dim size As Size
        size = ctlLabelSize.LabelSize

        Dim clientSettings As ClientSettings
        clientSettings = ZenneRixData.GetClientSettings()

        clientSettings.Designer.LoadTemplateEnabled = Me.TemplateLabelCheckBox.Checked
        clientSettings.Designer.DefaultLabelWidth = size.Width
        clientSettings.Designer.DefaultLabelHeight = size.Height

    End Sub

End Class
