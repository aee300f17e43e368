Partial Class AddLabelDialog
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents NewLabelGroupBox As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents NameLabel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents DescriptionLabel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtLabelName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtLabelDescription As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents CancelButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents OkButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents LabelSelectionControl1 As LabelSelectionControl
    Friend WithEvents ceOverwrite As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents btnClear As Infragistics.Win.Misc.UltraButton
    Friend WithEvents PreviewGroupBox As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents PreviewGroupBoxPanel As Infragistics.Win.Misc.UltraExpandableGroupBoxPanel
    Friend WithEvents NewLabelPictureBox As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents gbExistingLabels As Infragistics.Win.Misc.UltraGroupBox
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.NewLabelGroupBox = New Infragistics.Win.Misc.UltraGroupBox()
        Me.PreviewGroupBox = New Infragistics.Win.Misc.UltraGroupBox()
        Me.PreviewGroupBoxPanel = New Infragistics.Win.Misc.UltraExpandableGroupBoxPanel()
        Me.NewLabelPictureBox = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.ceOverwrite = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.txtLabelDescription = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtLabelName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.DescriptionLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.NameLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.CancelButton = New Infragistics.Win.Misc.UltraButton()
        Me.OkButton = New Infragistics.Win.Misc.UltraButton()
        Me.LabelSelectionControl1 = New GalnoRel.LabelSelectionControl()
        Me.btnClear = New Infragistics.Win.Misc.UltraButton()
        Me.gbExistingLabels = New Infragistics.Win.Misc.UltraGroupBox()
        CType(Me.NewLabelGroupBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NewLabelGroupBox.SuspendLayout()
        CType(Me.PreviewGroupBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PreviewGroupBox.SuspendLayout()
        Me.PreviewGroupBoxPanel.SuspendLayout()
        CType(Me.ceOverwrite, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLabelDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLabelName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbExistingLabels, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbExistingLabels.SuspendLayout()
        Me.SuspendLayout()
        '
        'NewLabelGroupBox
        '
        Me.NewLabelGroupBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NewLabelGroupBox.Controls.Add(Me.PreviewGroupBox)
        Me.NewLabelGroupBox.Controls.Add(Me.ceOverwrite)
        Me.NewLabelGroupBox.Controls.Add(Me.txtLabelDescription)
        Me.NewLabelGroupBox.Controls.Add(Me.txtLabelName)
        Me.NewLabelGroupBox.Controls.Add(Me.DescriptionLabel)
        Me.NewLabelGroupBox.Controls.Add(Me.NameLabel)
        Me.NewLabelGroupBox.Location = New System.Drawing.Point(4, 192)
        Me.NewLabelGroupBox.Name = "NewLabelGroupBox"
        Me.NewLabelGroupBox.Size = New System.Drawing.Size(560, 177)
        Me.NewLabelGroupBox.TabIndex = 5
        Me.NewLabelGroupBox.Text = "NEW LABEL"
        '
        'PreviewGroupBox
        '
        Me.PreviewGroupBox.Controls.Add(Me.PreviewGroupBoxPanel)
        Me.PreviewGroupBox.Location = New System.Drawing.Point(400, 19)
        Me.PreviewGroupBox.Name = "PreviewGroupBox"
        Me.PreviewGroupBox.Size = New System.Drawing.Size(154, 154)
        Me.PreviewGroupBox.TabIndex = 10
        Me.PreviewGroupBox.Text = "PREVIEW"
        '
        'PreviewGroupBoxPanel
        '
        Me.PreviewGroupBoxPanel.Controls.Add(Me.NewLabelPictureBox)
        Me.PreviewGroupBoxPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PreviewGroupBoxPanel.Location = New System.Drawing.Point(3, 16)
        Me.PreviewGroupBoxPanel.Name = "PreviewGroupBoxPanel"
        Me.PreviewGroupBoxPanel.Size = New System.Drawing.Size(148, 135)
        Me.PreviewGroupBoxPanel.TabIndex = 0
        '
        'NewLabelPictureBox
        '
        Me.NewLabelPictureBox.BorderShadowColor = System.Drawing.Color.Empty
        Me.NewLabelPictureBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NewLabelPictureBox.Location = New System.Drawing.Point(0, 0)
        Me.NewLabelPictureBox.Name = "NewLabelPictureBox"
        Me.NewLabelPictureBox.Size = New System.Drawing.Size(148, 135)
        Me.NewLabelPictureBox.TabIndex = 10
        '
        'ceOverwrite
        '
        Appearance11.TextVAlignAsString = "Top"
        Me.ceOverwrite.Appearance = Appearance11
        Me.ceOverwrite.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.ceOverwrite.Location = New System.Drawing.Point(214, 51)
        Me.ceOverwrite.Name = "ceOverwrite"
        Me.ceOverwrite.Size = New System.Drawing.Size(120, 35)
        Me.ceOverwrite.TabIndex = 9
        Me.ceOverwrite.Text = "Overwrite Selected Label"
        '
        'txtLabelDescription
        '
        Me.txtLabelDescription.Location = New System.Drawing.Point(8, 100)
        Me.txtLabelDescription.Multiline = True
        Me.txtLabelDescription.Name = "txtLabelDescription"
        Me.txtLabelDescription.Size = New System.Drawing.Size(200, 70)
        Me.txtLabelDescription.TabIndex = 3
        '
        'txtLabelName
        '
        Me.txtLabelName.Location = New System.Drawing.Point(8, 48)
        Me.txtLabelName.Name = "txtLabelName"
        Me.txtLabelName.Size = New System.Drawing.Size(200, 21)
        Me.txtLabelName.TabIndex = 2
        '
        'DescriptionLabel
        '
        Appearance12.TextVAlignAsString = "Middle"
        Me.DescriptionLabel.Appearance = Appearance12
        Me.DescriptionLabel.Location = New System.Drawing.Point(8, 76)
        Me.DescriptionLabel.Name = "DescriptionLabel"
        Me.DescriptionLabel.Size = New System.Drawing.Size(120, 23)
        Me.DescriptionLabel.TabIndex = 1
        Me.DescriptionLabel.Text = "Label Description:"
        '
        'NameLabel
        '
        Appearance13.TextVAlignAsString = "Middle"
        Me.NameLabel.Appearance = Appearance13
        Me.NameLabel.Location = New System.Drawing.Point(8, 24)
        Me.NameLabel.Name = "NameLabel"
        Me.NameLabel.Size = New System.Drawing.Size(92, 23)
        Me.NameLabel.TabIndex = 0
        Me.NameLabel.Text = "Label Name:"
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton.Location = New System.Drawing.Point(480, 377)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.Size = New System.Drawing.Size(84, 23)
        Me.CancelButton.TabIndex = 7
        Me.CancelButton.Text = "&CANCEL"
        '
        'OkButton
        '
        Me.OkButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OkButton.Location = New System.Drawing.Point(384, 377)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Size = New System.Drawing.Size(84, 23)
        Me.OkButton.TabIndex = 6
        Me.OkButton.Text = "&OK"
        '
        'LabelSelectionControl1
        '
        Me.LabelSelectionControl1.ActiveLabelId = Nothing
        Me.LabelSelectionControl1.Caption = ""
        Me.LabelSelectionControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelSelectionControl1.Location = New System.Drawing.Point(3, 16)
        Me.LabelSelectionControl1.Name = "LabelSelectionControl1"
        Me.LabelSelectionControl1.Size = New System.Drawing.Size(554, 164)
        Me.LabelSelectionControl1.TabIndex = 8
        '
        'btnClear
        '
        Me.btnClear.Location = New System.Drawing.Point(12, 377)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(75, 23)
        Me.btnClear.TabIndex = 9
        Me.btnClear.Text = "CLEAR"
        '
        'gbExistingLabels
        '
        Me.gbExistingLabels.Controls.Add(Me.LabelSelectionControl1)
        Me.gbExistingLabels.Location = New System.Drawing.Point(4, 3)
        Me.gbExistingLabels.Name = "UltraGroupBox1"
        Me.gbExistingLabels.Size = New System.Drawing.Size(560, 183)
        Me.gbExistingLabels.TabIndex = 10
        Me.gbExistingLabels.Text = "EXISTING LABELS"
        '
        'AddLabelDialog
        '
        Me.AcceptButton = Me.OkButton
        MyBase.CancelButton = Me.CancelButton
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(570, 408)
        Me.Controls.Add(Me.gbExistingLabels)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.NewLabelGroupBox)
        Me.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AddLabelDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add Label..."
        CType(Me.NewLabelGroupBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NewLabelGroupBox.ResumeLayout(False)
        Me.NewLabelGroupBox.PerformLayout()
        CType(Me.PreviewGroupBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PreviewGroupBox.ResumeLayout(False)
        Me.PreviewGroupBoxPanel.ResumeLayout(False)
        CType(Me.ceOverwrite, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLabelDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLabelName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbExistingLabels, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbExistingLabels.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
