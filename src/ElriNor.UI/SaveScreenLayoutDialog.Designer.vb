Imports System.ComponentModel
Imports Infragistics.Win
Imports Infragistics.Win.FormattedLinkLabel
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinEditors
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SaveScreenLayoutDialog
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim UltraLabel1_Appearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim lblScreenText_Appearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.txtLayoutDescription = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblName = New Infragistics.Win.Misc.UltraLabel()
        Me.lblDescription = New Infragistics.Win.Misc.UltraLabel()
        Me.txtLayoutName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblScreenText = New Infragistics.Win.FormattedLinkLabel.UltraFormattedLinkLabel()
        Me.gbPreviewImage = New Infragistics.Win.Misc.UltraGroupBox()
        Me.pbImage = New System.Windows.Forms.PictureBox()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnCancel = New Infragistics.Win.Misc.UltraButton()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.txtLayoutDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLayoutName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbPreviewImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbPreviewImage.SuspendLayout()
        CType(Me.pbImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lblScreenText, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.gbPreviewImage, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel3, 0, 3)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 117.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 44.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(420, 464)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.06738!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 74.93262!))
        Me.TableLayoutPanel2.Controls.Add(Me.txtLayoutDescription, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.lblName, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lblDescription, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.txtLayoutName, 1, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 306)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 2
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 31.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 77.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(414, 111)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'txtLayoutDescription
        '
        Me.txtLayoutDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtLayoutDescription.Location = New System.Drawing.Point(106, 34)
        Me.txtLayoutDescription.Multiline = True
        Me.txtLayoutDescription.Name = "txtLayoutDescription"
        Me.txtLayoutDescription.Size = New System.Drawing.Size(305, 74)
        Me.txtLayoutDescription.TabIndex = 1
        '
        'lblName
        '
        Me.lblName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        UltraLabel1_Appearance.TextVAlignAsString = "Middle"
        Me.lblName.Appearance = UltraLabel1_Appearance
        Me.lblName.Location = New System.Drawing.Point(3, 3)
        Me.lblName.Name = "UltraLabel1"
        Me.lblName.Size = New System.Drawing.Size(97, 25)
        Me.lblName.TabIndex = 0
        Me.lblName.Text = "Name:"
        '
        'lblDescription
        '
        Me.lblDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblDescription.Location = New System.Drawing.Point(3, 34)
        Me.lblDescription.Name = "UltraLabel2"
        Me.lblDescription.Size = New System.Drawing.Size(97, 74)
        Me.lblDescription.TabIndex = 1
        Me.lblDescription.Text = "Description:"
        '
        'txtLayoutName
        '
        Me.txtLayoutName.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLayoutName.Location = New System.Drawing.Point(106, 5)
        Me.txtLayoutName.Name = "txtLayoutName"
        Me.txtLayoutName.Size = New System.Drawing.Size(305, 21)
        Me.txtLayoutName.TabIndex = 0
        '
        'lblScreenText
        '
        Me.lblScreenText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        lblScreenText_Appearance.FontData.BoldAsString = "False"
        lblScreenText_Appearance.FontData.ItalicAsString = "False"
        lblScreenText_Appearance.FontData.Name = "Microsoft Sans Serif"
        lblScreenText_Appearance.FontData.SizeInPoints = 10.0!
        lblScreenText_Appearance.FontData.StrikeoutAsString = "False"
        lblScreenText_Appearance.FontData.UnderlineAsString = "False"
        lblScreenText_Appearance.TextVAlignAsString = "Middle"
        Me.lblScreenText.Appearance = lblScreenText_Appearance
        Me.lblScreenText.Location = New System.Drawing.Point(3, 3)
        Me.lblScreenText.Name = "lblScreenText"
        Me.lblScreenText.Size = New System.Drawing.Size(414, 26)
        Me.lblScreenText.TabIndex = 2
        Me.lblScreenText.TabStop = True
        Me.lblScreenText.Value = "Save your <b>'{0}'</b> Screen Layout."
        '
        'gbPreviewImage
        '
        Me.gbPreviewImage.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.gbPreviewImage.Controls.Add(Me.pbImage)
        Me.gbPreviewImage.Location = New System.Drawing.Point(7, 35)
        Me.gbPreviewImage.Name = "gbPreviewImage"
        Me.gbPreviewImage.Size = New System.Drawing.Size(406, 264)
        Me.gbPreviewImage.TabIndex = 0
        Me.gbPreviewImage.Text = "Preview Image"
        '
        'pbImage
        '
        Me.pbImage.Location = New System.Drawing.Point(74, 39)
        Me.pbImage.Name = "pbImage"
        Me.pbImage.Size = New System.Drawing.Size(205, 134)
        Me.pbImage.TabIndex = 0
        Me.pbImage.TabStop = False
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.btnCancel, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.btnOK, 0, 0)
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(217, 424)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(200, 37)
        Me.TableLayoutPanel3.TabIndex = 1
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(103, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(94, 31)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "&Cancel"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(3, 3)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(94, 31)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "&OK"
        '
        'SaveScreenLayoutDialog
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(420, 464)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SaveScreenLayoutDialog"
        Me.Text = "Save Screen Layout Dialog"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        CType(Me.txtLayoutDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLayoutName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbPreviewImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbPreviewImage.ResumeLayout(False)
        CType(Me.pbImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents gbPreviewImage As UltraGroupBox
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents txtLayoutDescription As UltraTextEditor
    Friend WithEvents lblName As UltraLabel
    Friend WithEvents lblDescription As UltraLabel
    Friend WithEvents txtLayoutName As UltraTextEditor
    Friend WithEvents lblScreenText As UltraFormattedLinkLabel
    Friend WithEvents TableLayoutPanel3 As TableLayoutPanel
    Friend WithEvents btnCancel As UltraButton
    Friend WithEvents btnOK As UltraButton
    Friend WithEvents pbImage As PictureBox
End Class
