<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ExportFormatOptions
    Inherits System.Windows.Forms.Form

    'Windows Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso Components IsNot Nothing Then
                Components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
    Friend WithEvents FirstRowHeaderCheckBox As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents DelimiterLabel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents OKButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents CancelButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents DelimiterBox As Infragistics.Win.UltraWinEditors.UltraTextEditor

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.FirstRowHeaderCheckBox = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.DelimiterLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.DelimiterBox = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.OKButton = New Infragistics.Win.Misc.UltraButton()
        Me.CancelButton = New Infragistics.Win.Misc.UltraButton()
        CType(Me.FirstRowHeaderCheckBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DelimiterBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FirstRowHeaderCheckBox
        '
        Me.FirstRowHeaderCheckBox.Location = New System.Drawing.Point(8, 8)
        Me.FirstRowHeaderCheckBox.Name = "FirstRowHeaderCheckBox"
        Me.FirstRowHeaderCheckBox.Size = New System.Drawing.Size(196, 20)
        Me.FirstRowHeaderCheckBox.TabIndex = 0
        Me.FirstRowHeaderCheckBox.Text = "First Row Headers"
        '
        'DelimiterLabel
        '
        Appearance9.TextVAlignAsString = "Middle"
        Me.DelimiterLabel.Appearance = Appearance9
        Me.DelimiterLabel.Location = New System.Drawing.Point(8, 36)
        Me.DelimiterLabel.Name = "DelimiterLabel"
        Me.DelimiterLabel.Size = New System.Drawing.Size(76, 23)
        Me.DelimiterLabel.TabIndex = 1
        Me.DelimiterLabel.Text = "Delimiter:"
        '
        'DelimiterBox
        '
        Me.DelimiterBox.Location = New System.Drawing.Point(84, 36)
        Me.DelimiterBox.MaxLength = 1
        Me.DelimiterBox.Name = "DelimiterBox"
        Me.DelimiterBox.Size = New System.Drawing.Size(40, 19)
        Me.DelimiterBox.TabIndex = 2
        '
        'OKButton
        '
        Me.OKButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OKButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OKButton.Location = New System.Drawing.Point(49, 65)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(75, 23)
        Me.OKButton.TabIndex = 3
        Me.OKButton.Text = "&OK"
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton.Location = New System.Drawing.Point(129, 65)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.Size = New System.Drawing.Size(75, 23)
        Me.CancelButton.TabIndex = 4
        Me.CancelButton.Text = "Cancel"
        '
        'ExportFormatOptions
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(214, 96)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.DelimiterBox)
        Me.Controls.Add(Me.DelimiterLabel)
        Me.Controls.Add(Me.FirstRowHeaderCheckBox)
        Me.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "ExportFormatOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Export Options"
        CType(Me.FirstRowHeaderCheckBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DelimiterBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
