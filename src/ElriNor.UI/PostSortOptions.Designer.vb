<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PostSortOptions
    Inherits ElriNor.UI.BaseOption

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

    Friend WithEvents AfterSortGroupBox As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents EnablePostLabelMakerCheckBox As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents LabelOptionsButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents EnableRPostLabelMakerCheckBox As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents ReportLabelOptionsButton As Infragistics.Win.Misc.UltraButton

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.AfterSortGroupBox = New Infragistics.Win.Misc.UltraGroupBox()
        Me.ReportLabelOptionsButton = New Infragistics.Win.Misc.UltraButton()
        Me.EnableRPostLabelMakerCheckBox = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.LabelOptionsButton = New Infragistics.Win.Misc.UltraButton()
        Me.EnablePostLabelMakerCheckBox = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        CType(Me.AfterSortGroupBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.AfterSortGroupBox.SuspendLayout()
        CType(Me.EnableRPostLabelMakerCheckBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EnablePostLabelMakerCheckBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'AfterSortGroupBox
        '
        Me.AfterSortGroupBox.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.MiddleLeft
        Me.AfterSortGroupBox.Controls.Add(Me.ReportLabelOptionsButton)
        Me.AfterSortGroupBox.Controls.Add(Me.EnableRPostLabelMakerCheckBox)
        Me.AfterSortGroupBox.Controls.Add(Me.LabelOptionsButton)
        Me.AfterSortGroupBox.Controls.Add(Me.EnablePostLabelMakerCheckBox)
        Me.AfterSortGroupBox.Location = New System.Drawing.Point(4, 5)
        Me.AfterSortGroupBox.Name = "AfterSortGroupBox"
        Me.AfterSortGroupBox.Size = New System.Drawing.Size(296, 214)
        Me.AfterSortGroupBox.TabIndex = 0
        Me.AfterSortGroupBox.Text = "RUN AFTER SUBMIT"
        '
        'ReportLabelOptionsButton
        '
        Me.ReportLabelOptionsButton.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ReportLabelOptionsButton.Location = New System.Drawing.Point(32, 107)
        Me.ReportLabelOptionsButton.Name = "ReportLabelOptionsButton"
        Me.ReportLabelOptionsButton.Size = New System.Drawing.Size(156, 23)
        Me.ReportLabelOptionsButton.TabIndex = 12
        Me.ReportLabelOptionsButton.Text = "REPORT LABEL OPTIONS  >>"
        '
        'EnableRPostLabelMakerCheckBox
        '
        Me.EnableRPostLabelMakerCheckBox.Location = New System.Drawing.Point(12, 84)
        Me.EnableRPostLabelMakerCheckBox.Name = "EnableRPostLabelMakerCheckBox"
        Me.EnableRPostLabelMakerCheckBox.Size = New System.Drawing.Size(188, 20)
        Me.EnableRPostLabelMakerCheckBox.TabIndex = 11
        Me.EnableRPostLabelMakerCheckBox.Text = "Run Labels After Receive/Verify"
        '
        'LabelOptionsButton
        '
        Me.LabelOptionsButton.Location = New System.Drawing.Point(28, 48)
        Me.LabelOptionsButton.Name = "LabelOptionsButton"
        Me.LabelOptionsButton.Size = New System.Drawing.Size(160, 23)
        Me.LabelOptionsButton.TabIndex = 8
        Me.LabelOptionsButton.Text = "LABEL OPTIONS  >>"
        '
        'EnablePostLabelMakerCheckBox
        '
        Me.EnablePostLabelMakerCheckBox.Location = New System.Drawing.Point(12, 28)
        Me.EnablePostLabelMakerCheckBox.Name = "EnablePostLabelMakerCheckBox"
        Me.EnablePostLabelMakerCheckBox.Size = New System.Drawing.Size(188, 20)
        Me.EnablePostLabelMakerCheckBox.TabIndex = 0
        Me.EnablePostLabelMakerCheckBox.Text = "Run Labels After Sort"
        '
        'PostSortOptions
        '
        Me.Controls.Add(Me.AfterSortGroupBox)
        Me.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.Name = "PostSortOptions"
        CType(Me.AfterSortGroupBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.AfterSortGroupBox.ResumeLayout(False)
        CType(Me.EnableRPostLabelMakerCheckBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EnablePostLabelMakerCheckBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
