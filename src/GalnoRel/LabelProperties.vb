' Shows a dialog for editing one label element. The constructor clones the given label into a
' preview inside LabelPreviewGroupBox and keeps a reference to the original. Font, alignment and
' rotation edits go only to the preview, and OkButton_Click writes the preview and input values
' back onto the original. The static/template option set decides whether the label has free text
' or is mapped to a LabelField. The mapped field is picked from a toolbar popup and stored in
' TemplateDropdown.Tag.
Imports System.Drawing.Printing
Imports Elvetix
Imports Elvetix.Labels
Imports ElriNor.Core

Public Class LabelProperties

    Private priv_control As Elvetix.Labels.LabelInfo
    ''' <summary>
    ''' Maps fields to display captions. When it is Nothing, no template popup is built and the
    ''' label is always shown as static.
    ''' </summary>
    Private templateList As Dictionary(Of Elvetix.Labels.LabelField, Object)
    Private fontPreviewControl As Elvetix.Labels.LabelInfo
    ''' <summary>
    ''' Set while BeforeToolDropdown selects the current template value in code, so that the
    ''' ToolClick raised by that selection does not overwrite the Tag, caption and text.
    ''' </summary>
    Private _bIgnoreToolClick As Boolean = False

    Public Sub New(m_control As Elvetix.Labels.LabelInfo, Optional tList As Dictionary(Of Elvetix.Labels.LabelField, Object) = Nothing)
        ' This call is required by the Windows Form Designer. 
        InitializeComponent()

        OkButton.StyleSetName = "PrimaryButton"

        LabelPreviewGroupBox.StyleSetName = "LabelDesigner"
        LabelTemplateGroupBox.StyleSetName = "LabelDesigner"
        UltraGroupBox1.StyleSetName = "LabelDesigner"

        ' The clone lets font, alignment and rotation be tried without touching the original until
        ' OK is clicked.
        fontPreviewControl = m_control.Clone
        fontPreviewControl.Dock = DockStyle.Fill
        LabelPreviewGroupBox.Controls.Add(fontPreviewControl)
        priv_control = m_control
        templateList = tList


        txtName.AccessibleName = "Name"
        txtFont.AccessibleName = "Font"
        cboTextAlign.AccessibleName = "Text Alignment"
        txtStaticText.AccessibleName = "Static Text"

        cboRotation.Items.Add(0, "0 Degrees")
        cboRotation.Items.Add(90, "90 Degrees")
        cboRotation.Items.Add(180, "180 Degrees")
        cboRotation.Items.Add(270, "270 Degrees")

        TemplateDropdown.Style = Infragistics.Win.Misc.SplitButtonDisplayStyle.DropDownButtonOnly
        ' Tag holds the selected LabelField. It starts empty and is filled only by SetProperties
        ' for a template label or by a tool click.
        TemplateDropdown.Tag = Nothing


        cboTextAlign.Items.Add(ContentAlignment.TopLeft, "Top Left")
        cboTextAlign.Items.Add(ContentAlignment.TopCenter, "Top Center")
        cboTextAlign.Items.Add(ContentAlignment.TopRight, "Top Right")
        cboTextAlign.Items.Add(ContentAlignment.MiddleLeft, "Middle Left")
        cboTextAlign.Items.Add(ContentAlignment.MiddleCenter, "Middle Center")
        cboTextAlign.Items.Add(ContentAlignment.MiddleRight, "Middle Right")
        cboTextAlign.Items.Add(ContentAlignment.BottomLeft, "Bottom Left")
        cboTextAlign.Items.Add(ContentAlignment.BottomCenter, "Bottom Center")
        cboTextAlign.Items.Add(ContentAlignment.BottomRight, "Bottom Right")

        cboTextAlign.MaxDropDownItems = 10

        ' Runs after the alignment items are added, so assigning cboTextAlign.Value can match an
        ' existing item.
        SetProperties()

        ' Converted to Int32 to match the integer item values 0, 90, 180 and 270. Assigning Value
        ' raises ValueChanged, which applies the rotation to the preview.
        cboRotation.Value = Convert.ToInt32(priv_control.Rotation)
        DesignerLocationProperties1.DesignerLocX = priv_control.Location.X
        DesignerLocationProperties1.DesignerLocY = priv_control.Location.Y
        DesignerLocationProperties1.DesignerHeight = priv_control.Size.Height
        DesignerLocationProperties1.DesignerWidth = priv_control.Size.Width


        TableLayoutPanel1.SendToBack()
        DesignerLocationProperties1.SendToBack()
        fontPreviewControl.SendToBack()

    End Sub


    ''' <summary>
    ''' Font and alignment are read from the preview, because the font dialog and alignment combo
    ''' only ever update the preview.
    ''' </summary>
    Private Sub OkButton_Click(sender As Object, e As EventArgs) Handles OkButton.Click
        priv_control.Font = fontPreviewControl.Font
        priv_control.Name = txtName.Text
        priv_control.Text = txtStaticText.Text
        priv_control.TextAlign = GetTextAlignment()
        priv_control.IsTemplate = IsTemplate
        priv_control.Rotation = Convert.ToInt16(cboRotation.Value)
        ' The mapping is kept only for template labels, and static labels have it cleared.
        If priv_control.IsTemplate Then
            priv_control.MapTo = TemplateDropdown.Tag
        Else
            priv_control.MapTo = Nothing
        End If

        priv_control.Location = DesignerLocationProperties1.DesignerLocation
        priv_control.Size = DesignerLocationProperties1.DesignerSize
    End Sub


    Private Sub StaticTemplateOptionSet_ValueChanged(sender As Object, e As EventArgs) Handles StaticTemplateOptionSet.ValueChanged
        ' Index 0, or a negative index when nothing is checked, means static. Static mode strips
        ' the text up to and including its last colon, so "Customer:Name" becomes "Name". Text
        ' without a colon stays unchanged, since LastIndexOf gives -1 and Remove(0, 0) removes
        ' nothing.
        If StaticTemplateOptionSet.CheckedIndex = 0 Then
            'Static
            txtStaticText.Text = txtStaticText.Text.Remove(0, txtStaticText.Text.LastIndexOf(":") + 1)
            txtStaticText.Enabled = True
            TemplateDropdown.Enabled = False

        ElseIf StaticTemplateOptionSet.CheckedIndex = 1 Then

            ' In template mode the text box is locked, and its text comes from the field chosen in
            ' ToolClick.
            txtStaticText.Enabled = False
            TemplateDropdown.Enabled = True
        ElseIf StaticTemplateOptionSet.CheckedIndex < 0 Then
            txtStaticText.Text = txtStaticText.Text.Remove(0, txtStaticText.Text.LastIndexOf(":") + 1)
            txtStaticText.Enabled = True
            TemplateDropdown.Enabled = False
        End If
    End Sub

    Private Sub TextAlignComboBox_ValueChanged(sender As Object, e As EventArgs) Handles cboTextAlign.ValueChanged
        SetTextAlignment(DirectCast(cboTextAlign.Value, ContentAlignment))
    End Sub

    Private Sub FontTextBox_EditorButtonClick(sender As Object, e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles txtFont.EditorButtonClick
        FontDialog.Font = fontPreviewControl.Font
        ' Any result other than Cancel is taken as acceptance.
        If FontDialog.ShowDialog <> System.Windows.Forms.DialogResult.Cancel Then
            ' Shows name and point size, for example "Arial, 10", whereas SetProperties shows only
            ' the name.
            txtFont.Text = FontDialog.Font.Name & ", " & FontDialog.Font.SizeInPoints.ToString
            fontPreviewControl.Font = FontDialog.Font
        End If
    End Sub


    Public ReadOnly Property GetControl() As Elvetix.Labels.LabelInfo
        Get
            Return priv_control.Copy
        End Get
    End Property

    Private Sub SetTextAlignment(alignment As ContentAlignment)
        fontPreviewControl.TextAlignment = alignment
    End Sub

    Private Function GetTextAlignment() As System.Drawing.ContentAlignment
        Return fontPreviewControl.TextAlignment
    End Function

    Private Sub SetProperties()
        If templateList IsNot Nothing Then
            'Set Label Template Dropdown properties
            TemplateDropdown.PopupItem = LabelComponentHelper.BuildLabelTemplateValueSelector(UltraToolbarsManager1, templateList)

            ' Restores the saved mapping into Tag. The caption is set only if the mapped field is
            ' still in templateList, otherwise the dropdown keeps its current text.
            If priv_control.IsTemplate = True Then
                IsTemplate = True
                TemplateDropdown.Tag = priv_control.MapTo
                If templateList.ContainsKey(priv_control.MapTo) Then TemplateDropdown.Text = Convert.ToString(templateList(priv_control.MapTo))
                txtStaticText.Text = priv_control.Text
            Else
                IsTemplate = False
                txtStaticText.Text = priv_control.Text
            End If
        Else
            IsTemplate = False
        End If

        txtFont.Text = priv_control.Font.Name
        txtName.Text = priv_control.Name
        fontPreviewControl.Font = priv_control.Font
        ' Fixed sample text, so the preview shows the font rather than the label's content.
        fontPreviewControl.Text = "AaBbCc123"

        SetTextAlignment(priv_control.TextAlign)

        ' Setting Value raises ValueChanged, which applies the same alignment to the preview
        ' again.
        cboTextAlign.Value = priv_control.TextAlign
    End Sub

    ''' <summary>
    ''' Backed by the option set rather than a field. Setting it raises ValueChanged, which enables
    ''' or disables the text box and dropdown.
    ''' </summary>
    Public Property IsTemplate As Boolean
        Get
            Return StaticTemplateOptionSet.CheckedIndex = 1
        End Get
        Set(value As Boolean)
            StaticTemplateOptionSet.CheckedIndex = If(value, 1, 0)
        End Set
    End Property

    Private Sub UltraToolbarsManager1_ToolClick(sender As Object, e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles UltraToolbarsManager1.ToolClick
        If _bIgnoreToolClick Then Exit Sub

        ' Only tools tagged with a LabelField are handled, and other tools are ignored.
        If TypeOf e.Tool.SharedProps.Tag Is LabelField Then
            TemplateDropdown.Tag = e.Tool.SharedProps.Tag
            TemplateDropdown.Text = e.Tool.SharedProps.Caption
            txtStaticText.Text = CType(e.Tool.SharedProps.Tag, LabelField).ToString
        End If
    End Sub


    Private Sub UltraToolbarsManager1_BeforeToolDropdown(sender As Object, e As Infragistics.Win.UltraWinToolbars.BeforeToolDropdownEventArgs) Handles UltraToolbarsManager1.BeforeToolDropdown
        ' Highlights the current mapping before the popup opens. The flag is reset in Finally, so
        ' a failing selection still rethrows without leaving later clicks ignored.
        If IsTemplate Then
            Try
                _bIgnoreToolClick = True
                LabelComponentHelper.SelectTemplateValue(UltraToolbarsManager1, TemplateDropdown.Tag)
            Catch ex As Exception
                Throw
            Finally
                _bIgnoreToolClick = False
            End Try
        End If
    End Sub

    Private Sub cboRotation_ValueChanged(sender As Object, e As EventArgs) Handles cboRotation.ValueChanged
        ' Uses the same Int16 conversion as OkButton_Click. Refresh redraws the preview at the new
        ' angle.
        fontPreviewControl.Rotation = Convert.ToInt16(cboRotation.Value)
        fontPreviewControl.Refresh()
    End Sub
End Class
