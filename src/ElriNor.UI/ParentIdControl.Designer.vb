<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ParentIdControl
    Inherits ElriNor.Core.PickPanel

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
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.EnableParentCheckBox = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.ParentIDTextBox = New TalriTia.Infragistics.Win.Editors.UltraTextEditor2()
        Me.FlowLayoutPanel1.SuspendLayout()
        CType(Me.EnableParentCheckBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ParentIDTextBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.EnableParentCheckBox)
        Me.FlowLayoutPanel1.Controls.Add(Me.ParentIDTextBox)
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(199, 60)
        Me.FlowLayoutPanel1.TabIndex = 0
        '
        'EnableParentCheckBox
        '
        Me.EnableParentCheckBox.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.EnableParentCheckBox.AutoSize = True
        Me.EnableParentCheckBox.Location = New System.Drawing.Point(3, 3)
        Me.EnableParentCheckBox.Name = "EnableParentCheckBox"
        Me.EnableParentCheckBox.Size = New System.Drawing.Size(149, 17)
        Me.EnableParentCheckBox.TabIndex = 8
        Me.EnableParentCheckBox.Text = "Enable Parent Tracking #"
        '
        'ParentIDTextBox
        '
        Me.ParentIDTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ParentIDTextBox.Enabled = False
        Me.ParentIDTextBox.Location = New System.Drawing.Point(3, 26)
        Me.ParentIDTextBox.Name = "ParentIDTextBox"
        Me.ParentIDTextBox.Size = New System.Drawing.Size(186, 21)
        Me.ParentIDTextBox.TabIndex = 9
        '
        'ParentIdControl
        '
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Name = "ParentIdControl"
        Me.Size = New System.Drawing.Size(199, 60)
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        CType(Me.EnableParentCheckBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ParentIDTextBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FlowLayoutPanel1 As FlowLayoutPanel
    Friend WithEvents EnableParentCheckBox As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents ParentIDTextBox As TalriTia.Infragistics.Win.Editors.UltraTextEditor2
End Class
