' Edits a barcode label element through a working copy that sits in a preview box and redraws as
' it changes. The constructor either builds a new template barcode or clones the one passed in.
' SetInitialProperties then loads the copy's values into the editors and places the copy in the
' preview. Each editor handler writes one property back to the copy and refreshes it. Insert/OK
' commits the copy to newBarcode with its template mapping and location, Cancel sets newBarcode to
' Nothing, and GetBarcode returns a Copy of whatever was committed.
Option Explicit On
Imports Elvetix.Labels
Imports Elvetix.Contracts
Imports Elvetix.Core
Imports Elvetix.Core.Win.UI
Imports Elvetix.Resources.Core
Imports Infragistics

<System.CLSCompliant(False)> _
Public Class BarcodeProperties
    ''' <summary>
    ''' Starts as the element passed in. After Insert/OK it is the committed working copy, and after
    ''' Cancel it is Nothing; GetBarcode reads it.
    ''' </summary>
    Private newBarcode As Elvetix.Labels.BarcodeInfo
    ''' <summary>
    ''' Maps template fields to display text. It is used to build the template menu and to look up
    ''' the caption for the current mapping.
    ''' </summary>
    Private t_list As Dictionary(Of Elvetix.Labels.LabelField, Object)
    ''' <summary>
    ''' The working copy that every editor handler changes. It is also added as a child control of
    ''' PreviewGroupBox, so it serves as the live preview.
    ''' </summary>
    Private tempBarcode As Elvetix.Labels.BarcodeInfo
    ''' <summary>
    ''' True when the constructor received Nothing. On commit it decides whether the element is
    ''' placed at the origin or takes the designer location and size.
    ''' </summary>
    Private isNew As Boolean
    ''' <summary>
    ''' Set only while BeforeToolDropdown selects the current template value, so ToolClick handling
    ''' skips that programmatic selection.
    ''' </summary>
    Private _bIgnoreToolClick As Boolean = False
    ''' <summary>
    ''' Shared editor setup that the public constructor chains to. The rotation items carry the
    ''' angle as their value, which RotateComboBox_ValueChanged converts to Int16.
    ''' </summary>
    Protected Sub New()
        Me.InitializeComponent()

        Me.cboBarcodeType.AccessibleName = "Barcode Type"
        Me.cboTextFont.AccessibleName = "Text Font"
        Me.cboRotate.AccessibleName = "Rotate Angle"
        Me.txtBarcodeText.AccessibleName = "Barcode Text"
        Me.txtBarcodeCustomText.AccessibleName = "Custom Text"
        Me.txtBarcodeDescription.AccessibleName = "Barcode Description"

        Me.PreviewGroupBox.StyleSetName = "LabelDesigner"
        Me.ImageModeGroupBox.StyleSetName = "LabelDesigner"
        Me.PropertiesGroupBox.StyleSetName = "LabelDesigner"
        Me.UltraGroupBox1.StyleSetName = "LabelDesigner"
        Me.InsertButton.StyleSetName = "PrimaryButton"

        Me.cboRotate.ValueList.ValueListItems.Add(0, "0 Degrees")
        Me.cboRotate.ValueList.ValueListItems.Add(90, "90 Degrees")
        Me.cboRotate.ValueList.ValueListItems.Add(180, "180 Degrees")
        Me.cboRotate.ValueList.ValueListItems.Add(270, "270 Degrees")

        Me.cboBarcodeType.ValueList.ValueListItems.Add(BarcodeType.Code_128, "CODE128")
        Me.cboBarcodeType.ValueList.ValueListItems.Add(BarcodeType.PDF_417, "PDF417")
        Me.cboBarcodeType.ValueList.ValueListItems.Add(BarcodeType.Qr_Code, "Qr Code")
        Me.cboBarcodeType.ValueList.ValueListItems.Add(BarcodeType.Aztec, "Aztec")

        ' The Tag holds the selected LabelField. It stays Nothing until SetInitialProperties
        ' assigns the mapping.
        Me.TemplateValuesDropDown.Tag = Nothing
        Me.TableLayoutPanel1.SendToBack()
        Me.TableLayoutPanel2.SendToBack()
        Me.DesignerLocationProperties1.SendToBack()
    End Sub

    ''' <summary>
    ''' A Nothing element means create a new barcode. A Nothing template list is rejected before any
    ''' state is set.
    ''' </summary>
    Public Sub New(ByVal m_Control As Elvetix.Labels.BarcodeInfo, ByVal templateList As Dictionary(Of Elvetix.Labels.LabelField, Object))
        Me.New()

        If templateList Is Nothing Then
            Throw New ArgumentNullException(NameOf(templateList))
        End If
        t_list = templateList

        newBarcode = m_Control
        ' A new barcode defaults to a template mapped to Address and keeps the designer's button
        ' text.
        If m_Control Is Nothing Then
            isNew = True
            tempBarcode = New Elvetix.Labels.BarcodeInfo()
            tempBarcode.IsTemplate = True
            tempBarcode.MapTo = New Elvetix.Labels.LabelField(LabelTemplateKey.Address)
            SetInitialProperties()
            Return
        End If

        isNew = False
        InsertButton.Text = "&OK"
        ' Loads the existing bounds into the location editor so OK can write them back.
        DesignerLocationProperties1.DesignerLocX = m_Control.Location.X
        DesignerLocationProperties1.DesignerLocY = m_Control.Location.Y
        DesignerLocationProperties1.DesignerWidth = m_Control.Size.Width
        DesignerLocationProperties1.DesignerHeight = m_Control.Size.Height
        ' Edits go to a clone, so Cancel leaves the caller's element as it was.
        tempBarcode = CType(newBarcode.Clone, Elvetix.Labels.BarcodeInfo)
        SetInitialProperties()
    End Sub
    ''' <summary>
    ''' If the value cannot be converted to Int32, the bar height falls back to 60.
    ''' </summary>
    Private Sub neBarHeight_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles neBarHeight.ValueChanged
        Try
            tempBarcode.BarHeight = Convert.ToInt32(neBarHeight.Value)
        Catch
            tempBarcode.BarHeight = 60
        End Try

        tempBarcode.Refresh()

    End Sub
    ''' <summary>
    ''' Width text that cannot be converted is ignored, so BarWidth keeps its previous value. No
    ''' Refresh follows here.
    ''' </summary>
    Private Sub widthTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBarcodeWidth.TextChanged

        Try
            tempBarcode.BarWidth = CInt(Me.txtBarcodeWidth.Text)
        Catch ex As Exception
        End Try
    End Sub
    Private Sub showBorderCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowBorderCheckBox.CheckedChanged
        tempBarcode.BarcodeShowBorder = CType(sender, Infragistics.Win.UltraWinEditors.UltraCheckEditor).Checked
        tempBarcode.Refresh()
    End Sub
    Private Sub showTextCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowTextCheckBox.CheckedChanged
        tempBarcode.BarcodeShowText = CType(sender, Infragistics.Win.UltraWinEditors.UltraCheckEditor).Checked
        tempBarcode.Refresh()
    End Sub
    Private Sub checksumCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChecksumCheckBox.CheckedChanged
        tempBarcode.BarcodeIncludeChecksumDigit = CType(sender, Infragistics.Win.UltraWinEditors.UltraCheckEditor).Checked
        tempBarcode.Refresh()
    End Sub
    Private Sub barcodeTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBarcodeText.TextChanged
        tempBarcode.BarcodeData = CType(sender, Infragistics.Win.UltraWinEditors.UltraTextEditor).Text
        tempBarcode.Refresh()
    End Sub
    Private Sub customTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBarcodeCustomText.TextChanged
        tempBarcode.BarcodeCustomText = CType(sender, Infragistics.Win.UltraWinEditors.UltraTextEditor).Text
        tempBarcode.Refresh()
    End Sub
    ''' <summary>
    ''' After a type change the data is set again from the text box before the redraw. The scale
    ''' factor editor is shown only for PDF417, QR and Aztec.
    ''' </summary>
    Private Sub BarcodeTypeCombobox_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboBarcodeType.ValueChanged
        tempBarcode.BarcodeType = CType(cboBarcodeType.Value, BarcodeType)
        tempBarcode.BarcodeData = txtBarcodeText.Text
        tempBarcode.Refresh()

        Select Case tempBarcode.BarcodeType
            Case BarcodeType.PDF_417, BarcodeType.Qr_Code, BarcodeType.Aztec
                lblScaleFactor.Visible = True
                nudScaleFactor.Visible = True
            Case Else
                lblScaleFactor.Visible = False
                nudScaleFactor.Visible = False
        End Select
    End Sub
    Private Sub nudScaleFactor_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudScaleFactor.ValueChanged
        ' Skips the update while no working copy exists.
        If Not tempBarcode Is Nothing Then
            tempBarcode.ScaleFactor = Convert.ToByte(nudScaleFactor.Value)
            tempBarcode.Refresh()
        End If
    End Sub
    Private Sub RotateComboBox_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboRotate.ValueChanged

        tempBarcode.Rotation = Convert.ToInt16(cboRotate.Value)
        tempBarcode.Refresh()
    End Sub
    ''' <summary>
    ''' Option index 1 means template and index 0 means static.
    ''' </summary>
    Private Property IsTemplate As Boolean
        Get
            Return StaticTemplateOptionSet.CheckedIndex = 1
        End Get
        Set(ByVal value As Boolean)
            StaticTemplateOptionSet.CheckedIndex = If(value, 1, 0)
        End Set
    End Property
    Private Sub StaticTemplateOptionSet_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StaticTemplateOptionSet.ValueChanged
        If IsTemplate Then
            txtBarcodeDescription.Enabled = False
            TemplateValuesDropDown.Enabled = True
            txtBarcodeText.Enabled = False

        Else 'Checked this is static
            ' Removes everything up to and including the last colon, so "Group:Name" becomes
            ' "Name". With no colon, LastIndexOf gives -1 and the count becomes 0, so nothing is
            ' removed.
            Me.txtBarcodeDescription.Text = Me.txtBarcodeDescription.Text.Remove(0, (Me.txtBarcodeDescription.Text.LastIndexOf(":") + 1))
            txtBarcodeDescription.Enabled = True
            TemplateValuesDropDown.Enabled = False
            txtBarcodeText.Enabled = True

        End If


        tempBarcode.Refresh()
    End Sub
    ''' <summary>
    ''' The font is picked through a dialog when the combo drops down. Cancel leaves the font
    ''' unchanged.
    ''' </summary>
    Private Sub TextFontComboBox_AfterDropDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTextFont.AfterDropDown
        If BarcodeFontDialog.ShowDialog() <> System.Windows.Forms.DialogResult.Cancel Then
            tempBarcode.Font = BarcodeFontDialog.Font
            cboTextFont.Text = BarcodeFontDialog.Font.Name
            tempBarcode.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Detaches the recentering handler so the committed element no longer follows the preview box.
    ''' A template element takes its mapping from the field chosen in the menu.
    ''' </summary>
    Private Sub insertButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertButton.Click
        RemoveHandler tempBarcode.Resize, AddressOf tempBarcode_Resize

        newBarcode = tempBarcode
        newBarcode.IsTemplate = IsTemplate
        If newBarcode.IsTemplate Then
            newBarcode.MapTo = CType(TemplateValuesDropDown.Tag, LabelField)
        End If


        ' A new element is placed at the origin and keeps its own size. An existing one takes
        ' location and size from the designer fields.
        If isNew Then
            newBarcode.Location = New Point(0, 0)
            Return
        End If

        newBarcode.Location = DesignerLocationProperties1.DesignerLocation
        newBarcode.Size = DesignerLocationProperties1.DesignerSize
    End Sub

    Private Sub cancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        newBarcode = Nothing
    End Sub
    ''' <summary>
    ''' Nothing after Cancel; otherwise the result of Copy on the committed element.
    ''' </summary>
    Public ReadOnly Property GetBarcode() As Elvetix.Labels.BarcodeInfo
        Get
            If newBarcode Is Nothing Then
                Return Nothing
            End If
            Return newBarcode.Copy
        End Get
    End Property

    ''' <summary>
    ''' The template menu is built before Tag and Text are set, so the current mapping can later be
    ''' marked in it.
    ''' </summary>
    Private Sub SetInitialProperties()
        TemplateValuesDropDown.PopupItem =
            LabelComponentHelper.BuildLabelTemplateValueSelector(UltraToolbarsManager1, t_list)
        IsTemplate = tempBarcode.IsTemplate
        If tempBarcode.IsTemplate Then
            Me.TemplateValuesDropDown.Enabled = True
            TemplateValuesDropDown.Tag = tempBarcode.MapTo
            ' Uses the display text from the template list when the mapping is a key there, and
            ' the mapping's own text otherwise.
            TemplateValuesDropDown.Text = If(t_list.ContainsKey(tempBarcode.MapTo), Convert.ToString(t_list(tempBarcode.MapTo)), tempBarcode.MapTo.ToString)
            txtBarcodeText.Text = tempBarcode.MapTo.ToString

        Else
            Me.TemplateValuesDropDown.Enabled = False
            TemplateValuesDropDown.Tag = tempBarcode.MapTo
            txtBarcodeText.Text = tempBarcode.BarcodeData

        End If

        Me.StaticTemplateOptionSet.Enabled = True
        cboBarcodeType.Value = tempBarcode.BarcodeType
        cboRotate.Value = tempBarcode.Rotation
        cboTextFont.Text = tempBarcode.Font.Name
        ChecksumCheckBox.Checked = tempBarcode.BarcodeIncludeChecksumDigit
        ShowTextCheckBox.Checked = tempBarcode.BarcodeShowText
        ShowBorderCheckBox.Checked = tempBarcode.BarcodeShowBorder
        txtBarcodeCustomText.Text = tempBarcode.BarcodeCustomText
        If Not tempBarcode.MapTo Is Nothing Then
            txtBarcodeDescription.Text = tempBarcode.MapTo.ToString
        End If

        ' The scale factor is loaded only if it lies within the editor's bounds. Otherwise the
        ' editor keeps its current value.
        If tempBarcode.ScaleFactor >= Convert.ToByte(nudScaleFactor.MinValue) AndAlso
           tempBarcode.ScaleFactor <= Convert.ToByte(nudScaleFactor.MaxValue) Then
            nudScaleFactor.Value = tempBarcode.ScaleFactor
        End If
        txtBarcodeWidth.Text = tempBarcode.BarWidth.ToString
        neBarHeight.Value = tempBarcode.BarHeight

        ' Gives the copy a starting position before it joins the preview. CenterControl then moves
        ' it to the middle of the box.
        tempBarcode.Location = New Point(208, 56)
        AddHandler tempBarcode.Resize, AddressOf tempBarcode_Resize

        Me.PreviewGroupBox.SuspendLayout()
        Me.PreviewGroupBox.Controls.Add(tempBarcode)
        Me.PreviewGroupBox.ResumeLayout(False)

        tempBarcode.Refresh()
        CenterControl(tempBarcode)
    End Sub

    ''' <summary>
    ''' Keeps the preview centred whenever the barcode's size changes after an edit.
    ''' </summary>
    Private Sub tempBarcode_Resize(ByVal sender As Object, ByVal e As EventArgs)
        CenterControl(tempBarcode)
    End Sub

    ''' <summary>
    ''' Centres ctl in its parent's client area using integer division. For example, with a parent
    ''' 400 wide and a control 150 wide, X = (400 - 150) \ 2 = 125. A control larger than its parent
    ''' gets a negative offset. ctl must already have a parent.
    ''' </summary>
    Private Shared Sub CenterControl(ByVal ctl As Control)
        Dim controlXPosition As Integer = (ctl.Parent.ClientRectangle.Width - ctl.Width) \ 2
        Dim controlYPosition As Integer = (ctl.Parent.ClientRectangle.Height - ctl.Height) \ 2
        ctl.Location = New Point(controlXPosition, controlYPosition)

    End Sub

    ''' <summary>
    ''' Reacts only to tools whose Tag is a LabelField. It records the field, shows its caption, and
    ''' puts the field's text in both the data and description boxes.
    ''' </summary>
    Private Sub UltraToolbarsManager1_ToolClick(sender As Object, e As Win.UltraWinToolbars.ToolClickEventArgs) Handles UltraToolbarsManager1.ToolClick

        If (Not _bIgnoreToolClick) AndAlso (TypeOf e.Tool.SharedProps.Tag Is LabelField) Then
            Me.TemplateValuesDropDown.Tag = e.Tool.SharedProps.Tag
            Me.TemplateValuesDropDown.Text = e.Tool.SharedProps.Caption
            Dim templateValueEnum As LabelField = CType(e.Tool.SharedProps.Tag, LabelField)
            txtBarcodeText.Text = templateValueEnum.ToString

            txtBarcodeDescription.Text = txtBarcodeText.Text

        End If

    End Sub

    ''' <summary>
    ''' Before the menu opens in template mode, it marks the current mapping as selected. The flag
    ''' keeps ToolClick from treating this as a user pick, and Finally clears the flag even when the
    ''' exception is rethrown.
    ''' </summary>
    Private Sub UltraToolbarsManager1_BeforeToolDropdown(sender As Object, e As Win.UltraWinToolbars.BeforeToolDropdownEventArgs) Handles UltraToolbarsManager1.BeforeToolDropdown
        If IsTemplate Then
            Try
                _bIgnoreToolClick = True
                LabelComponentHelper.SelectTemplateValue(UltraToolbarsManager1, CType(Me.TemplateValuesDropDown.Tag, LabelField))
            Catch ex As Exception
                Throw
            Finally
                _bIgnoreToolClick = False
            End Try
        End If
    End Sub
End Class
