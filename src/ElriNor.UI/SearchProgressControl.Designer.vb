<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SearchProgressControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.pbProgressBar = New System.Windows.Forms.PictureBox()
        Me.btnCancel = New Infragistics.Win.Misc.UltraButton()
        Me.lblSearching = New Infragistics.Win.Misc.UltraLabel()
        CType(Me.pbProgressBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pbProgressBar
        '
        Me.pbProgressBar.Location = New System.Drawing.Point(3, 3)
        Me.pbProgressBar.Name = "pbProgressBar"
        Me.pbProgressBar.Size = New System.Drawing.Size(48, 48)
        Me.pbProgressBar.TabIndex = 0
        Me.pbProgressBar.TabStop = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(191, 72)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        '
        'lblSearching
        '
        Me.lblSearching.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance8.FontData.BoldAsString = "True"
        Appearance8.FontData.SizeInPoints = 20.0!
        Appearance8.TextVAlignAsString = "Middle"
        Me.lblSearching.Appearance = Appearance8
        Me.lblSearching.Location = New System.Drawing.Point(57, 3)
        Me.lblSearching.Name = "lblSearching"
        Me.lblSearching.Size = New System.Drawing.Size(209, 48)
        Me.lblSearching.TabIndex = 2
        Me.lblSearching.Text = "Searching..."
        '
        'SearchProgressControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.lblSearching)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.pbProgressBar)
        Me.Name = "SearchProgressControl"
        Me.Size = New System.Drawing.Size(269, 98)
        CType(Me.pbProgressBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pbProgressBar As System.Windows.Forms.PictureBox
    Friend WithEvents btnCancel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblSearching As Infragistics.Win.Misc.UltraLabel

End Class
