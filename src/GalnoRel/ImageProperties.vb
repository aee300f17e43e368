' A modal dialog for editing one label image element. The public constructor clones the caller's
' ImageInfo, hosts the clone in the preview panel, keeps only template entries whose keys start
' with "(ItemImageValue)", and then fills the controls from the clone. While the dialog is open,
' changes to rotation, image file and designer size go to the clone. OkButton_Click copies the
' edited values back onto the caller's object, and GetImageInfo returns a copy of that object.
Imports System.IO
Imports Elvetix.Labels
Imports Elvetix.Core.Win.UI
Imports Infragistics.Win.UltraWinEditors
Public Class ImageProperties

    ''' <summary>
    ''' Filled by the public constructor before SetProperties runs, so after that constructor it is
    ''' never Nothing.
    ''' </summary>
    Private templateList As Dictionary(Of String, Object)
    ''' <summary>
    ''' The caller's object; only OkButton_Click writes to it.
    ''' </summary>
    Private m_image As Elvetix.Labels.ImageInfo
    ''' <summary>
    ''' A clone that is also the preview control; every live edit lands here first.
    ''' </summary>
    Private imageCopy As Elvetix.Labels.ImageInfo

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Designer setup shared by the public constructor. The rotation list stores integer degree
    ''' values, which RotateComboBox_ValueChanged reads back.
    ''' </summary>
    Private Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        txtName.AccessibleName = "Name"
        cboRotate.AccessibleName = "Rotation Angle"
        txtStatic.AccessibleName = "Static Image"
        cboTemplate.AccessibleName = "Image from Field"

        txtName.NullTextAppearance = ZenneRixUiHelper.NullTextAppearance
        TableLayoutPanel1.SendToBack()
        DesignerLocationProperties21.SendToBack()


        LabelTemplateGroupBox.StyleSetName = "LabelDesigner"
        PreviewGroupBox.StyleSetName = "LabelDesigner"
        UltraGroupBox1.StyleSetName = "LabelDesigner"
        OkButton.StyleSetName = "PrimaryButton"
        'Add any initialization after the InitializeComponent() call.

        cboRotate.ValueList.ValueListItems.Add(0, "0 Degrees")
        cboRotate.ValueList.ValueListItems.Add(90, "90 Degrees")
        cboRotate.ValueList.ValueListItems.Add(180, "180 Degrees")
        cboRotate.ValueList.ValueListItems.Add(270, "270 Degrees")
        ' This raises cboRotate.ValueChanged while imageCopy is still Nothing, which is why that
        ' handler checks for Nothing.
        cboRotate.SelectedIndex = 0

        pnlPreviewImage.SendToBack()
    End Sub

#End Region

    ''' <summary>
    ''' Order matters here: imageCopy and templateList must both be set before SetProperties reads
    ''' them.
    ''' </summary>
    Public Sub New(ByVal newImage As ImageInfo, Optional tList As Dictionary(Of String, Object) = Nothing)
        Me.New()

        m_image = newImage
        ' Working on a clone leaves the caller's object untouched unless OK is clicked.
        imageCopy = CType(newImage.Clone(), ImageInfo)
        pnlPreviewImage.ClientArea.Controls.Add(imageCopy)
        imageCopy.SendToBack()
        lblImageSize.BringToFront()


        ' The case-insensitive comparer makes Add throw ArgumentException if tList holds two
        ' matching keys that differ only in case.
        templateList = New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        If (tList IsNot Nothing) Then
            For Each pair In tList
                If pair.Key.StartsWith("(ItemImageValue)", StringComparison.OrdinalIgnoreCase) Then
                    templateList.Add(pair.Key, pair.Value)
                End If
            Next
        End If
        Me.SetProperties()
    End Sub
    ''' <summary>
    ''' Location and Size come from the location control, not from imageCopy, because
    ''' ResizeImagePreview rescales and recentres imageCopy to fit the preview panel.
    ''' </summary>
    Private Sub OkButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OkButton.Click
        m_image.Image = imageCopy.Image
        m_image.Key = txtName.Text
        m_image.Description = txtStatic.Text
        m_image.Rotation = imageCopy.Rotation
        ' Index 1 of the option set means "image from field"; index 0 or none means a static
        ' image.
        m_image.IsTemplate = (StaticTemplateOptionSet.CheckedIndex = 1)
        If m_image.IsTemplate Then
            m_image.MapTo = CType(cboTemplate.Value, LabelField)
        Else
            m_image.MapTo = Nothing
        End If
        m_image.Location = Me.DesignerLocationProperties21.DesignerLocation
        m_image.Size = Me.DesignerLocationProperties21.DesignerSize

    End Sub

    Private Sub RotateComboBox_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboRotate.ValueChanged
        If imageCopy IsNot Nothing Then
            ' For example, the "90 Degrees" item yields 90, which is stored as Int16 90.
            Dim angle As Integer = CInt(cboRotate.Value)
            imageCopy.Rotation = Convert.ToInt16(angle)
        End If
    End Sub

    Private Sub TemplateComboBox_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTemplate.ValueChanged
    End Sub

    Private Sub StaticTemplateOptionSet_ValueChanged(sender As Object, e As EventArgs) Handles StaticTemplateOptionSet.ValueChanged
        If StaticTemplateOptionSet.CheckedIndex = 0 Then
            ' Strips everything up to and including the last colon, so "Field:Logo" becomes
            ' "Logo". With no colon, LastIndexOf returns -1, Remove(0, 0) runs and the text is
            ' unchanged.
            txtStatic.Text = txtStatic.Text.Remove(0, txtStatic.Text.LastIndexOf(":") + 1)
            txtStatic.Enabled = True
            cboTemplate.Enabled = False

        ElseIf StaticTemplateOptionSet.CheckedIndex = 1 Then
            txtStatic.Enabled = False
            cboTemplate.Enabled = True
        ElseIf StaticTemplateOptionSet.CheckedIndex < 0 Then
            txtStatic.Text = txtStatic.Text.Remove(0, txtStatic.Text.LastIndexOf(":") + 1)
            txtStatic.Enabled = True
            cboTemplate.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Only the two fixed fields are offered, whatever templateList holds. Setting CheckedIndex
    ''' fires StaticTemplateOptionSet_ValueChanged, which enables the matching editor.
    ''' </summary>
    Private Sub SetProperties()
        cboTemplate.ValueList.ValueListItems.Clear()
        cboTemplate.ValueList.ValueListItems.Add(New LabelField(LabelTemplateKey.CustomerSnapshot), "Snapshot")
        cboTemplate.ValueList.ValueListItems.Add(New LabelField(LabelTemplateKey.CustomerSignature), "Signature")
        If templateList IsNot Nothing Then
            If imageCopy.IsTemplate Then
                StaticTemplateOptionSet.CheckedIndex = 1
                cboTemplate.Value = imageCopy.MapTo
            Else
                StaticTemplateOptionSet.CheckedIndex = 0
            End If
        Else
            StaticTemplateOptionSet.CheckedIndex = 0
        End If

        'submitting an image may not have image width or height if image is from field
        If imageCopy.Image IsNot Nothing Then
            ' Shows the bitmap's pixel size, for example "640 x 480", not the size on the label.
            lblImageSize.Text = imageCopy.Image.Width.ToString() & " x " & imageCopy.Image.Height.ToString()
        Else
            lblImageSize.Text = "0 x 0"
        End If

        Me.DesignerLocationProperties21.DesignerLocation = imageCopy.Location
        Me.DesignerLocationProperties21.DesignerSize = imageCopy.Size

        txtName.Text = imageCopy.Key
        ' The text is set after the option set, so the colon stripping at construction acts on the
        ' still-empty box and the stored description is shown as is.
        txtStatic.Text = imageCopy.Description
        ' This fires RotateComboBox_ValueChanged, which writes the same rotation back to
        ' imageCopy.
        cboRotate.Value = imageCopy.Rotation

    End Sub
    ''' <summary>
    ''' Fits the preview to the panel's client area while keeping the designer size's aspect ratio.
    ''' It does nothing when no bitmap is loaded.
    ''' </summary>
    Private Sub ResizeImagePreview()
        'current image and preview image both should have the same physical size, need to calculate physical height and width if image is from field.  Note that image from field will have a size of 0.
        If (imageCopy.Image IsNot Nothing) Then

            Dim Width As Integer = pnlPreviewImage.ClientArea.Width
            Dim Height As Integer = pnlPreviewImage.ClientArea.Height

            Dim sizeParameter As Size = Me.DesignerLocationProperties21.DesignerSize


            ' When the bitmap is smaller in both dimensions than the element's current size, the
            ' preview falls back to the bitmap's own pixel size.
            If imageCopy.Image.Height < imageCopy.Size.Height AndAlso imageCopy.Image.Width < imageCopy.Width Then
                'Loaded image preview is smaller than the preview dimensions
                imageCopy.Size = imageCopy.Image.Size
                imageCopy.Location = New Point(Convert.ToInt32(PreviewGroupBox.Size.Width / 2 - imageCopy.Size.Width / 2), Convert.ToInt32(PreviewGroupBox.Size.Height / 2 - imageCopy.Size.Height / 2))

            Else

                Dim widthGreaterThanHeight As Boolean = imageCopy.Size.Width > imageCopy.Size.Height
                Dim newWidth As Integer = sizeParameter.Width
                Dim newHeight As Integer = sizeParameter.Height
                ' Example: 200 x 100 gives ratio 2; if 200 exceeds the panel width of 278 it does
                ' not, but at 400 x 200 the width becomes 278 and the height 278 / 2 = 139.
                Dim ratio As Double = sizeParameter.Width / sizeParameter.Height

                ' Both dimensions overflow, so the fit follows imageCopy's longer side. For
                ' example, a 600 x 300 designer size in a 300 x 200 panel gives ratio 2, so the
                ' preview becomes 300 x 150.
                If sizeParameter.Height > Height AndAlso sizeParameter.Width > Width Then
                    If widthGreaterThanHeight Then
                        newWidth = Width
                        newHeight = Convert.ToInt32(Width / ratio)
                    Else
                        newHeight = Height
                        newWidth = Convert.ToInt32(Height * ratio)
                    End If
                ElseIf sizeParameter.Width > Width Then
                    newWidth = Width
                    newHeight = Convert.ToInt32(Width / ratio)
                ElseIf sizeParameter.Height > Height Then
                    newHeight = Height
                    newWidth = Convert.ToInt32(Height * ratio)
                End If


                imageCopy.Size = New Drawing.Size(newWidth, newHeight)
            End If

            'Center image on preview - "X and Y are calculated from actual size, not scaled size"
            imageCopy.Location = New Point((Width - imageCopy.Width) \ 2, (Height - imageCopy.Height) \ 2)
        End If
    End Sub

    ''' <summary>
    ''' Returns the caller's object as last written, so it holds the edits only if OK was clicked.
    ''' </summary>
    Public Function GetImageInfo() As ImageInfo
        Return m_image.Copy()
    End Function

    Private Sub TextTextBox_EditorButtonClick(ByVal sender As Object, ByVal e As EditorButtonEventArgs) Handles txtStatic.EditorButtonClick
        Using dlg As New OpenFileDialog
            dlg.DefaultExt = "jpg"
            dlg.Multiselect = False
            dlg.Filter = "Image Files|*.bmp; *.jpg; *.gif; *.tif; *.png"
            dlg.ShowDialog()
            ' The dialog result is not checked; cancelling leaves FileName empty, so nothing is
            ' loaded.
            If dlg.FileName.Length > 0 Then
                Dim file As String = dlg.FileName
                txtStatic.Text = System.IO.Path.GetFileNameWithoutExtension(file)
                Dim oldImage As System.Drawing.Image = imageCopy.Image
                Using loaded As System.Drawing.Image = System.Drawing.Image.FromFile(file)
                    ' Copying into a new Bitmap lets the Using block release the file, which
                    ' Image.FromFile otherwise keeps locked.
                    imageCopy.Image = New System.Drawing.Bitmap(loaded)
                End Using
                ' The original's bitmap is not disposed because m_image still refers to it until
                ' OK is clicked.
                If oldImage IsNot Nothing AndAlso oldImage IsNot m_image.Image Then
                    oldImage.Dispose()
                End If
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Any change to the designer size refits the preview.
    ''' </summary>
    Private Sub DesignerLocationProperties21_DesignerSizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DesignerLocationProperties21.DesignerSizeChanged
        Me.ResizeImagePreview()
    End Sub
End Class
