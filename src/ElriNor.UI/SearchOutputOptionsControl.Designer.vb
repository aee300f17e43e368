<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SearchOutputOptionsControl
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
        Me.btnClear = New Infragistics.Win.Misc.UltraButton()
        Me.btnDefaults = New Infragistics.Win.Misc.UltraButton()
        Me.btnSearch = New Infragistics.Win.Misc.UltraButton()
        Me.btnSaveDefaults = New Infragistics.Win.Misc.UltraButton()
        Me.SuspendLayout()
        '
        'btnClear
        '
        Me.btnClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClear.Location = New System.Drawing.Point(290, 99)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(75, 25)
        Me.btnClear.TabIndex = 0
        Me.btnClear.Text = "CLEAR"
        '
        'btnDefaults
        '
        Me.btnDefaults.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDefaults.Location = New System.Drawing.Point(3, 99)
        Me.btnDefaults.Name = "btnDefaults"
        Me.btnDefaults.Size = New System.Drawing.Size(123, 25)
        Me.btnDefaults.TabIndex = 1
        Me.btnDefaults.Text = "USE DEFAULTS"
        '
        'btnSearch
        '
        Me.btnSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSearch.ImageSize = New System.Drawing.Size(24, 24)
        Me.btnSearch.Location = New System.Drawing.Point(396, 92)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(120, 32)
        Me.btnSearch.TabIndex = 10
        Me.btnSearch.Text = "SEARCH"
        '
        'btnSaveDefaults
        '
        Me.btnSaveDefaults.Location = New System.Drawing.Point(3, 3)
        Me.btnSaveDefaults.Name = "btnSaveDefaults"
        Me.btnSaveDefaults.Size = New System.Drawing.Size(165, 25)
        Me.btnSaveDefaults.TabIndex = 11
        Me.btnSaveDefaults.Text = "SAVE AS DEFAULT OUTPUT"
        '
        'SearchOutputOptionsControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnSaveDefaults)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.btnDefaults)
        Me.Controls.Add(Me.btnClear)
        Me.Name = "SearchOutputOptionsControl"
        Me.Size = New System.Drawing.Size(519, 127)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnClear As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnDefaults As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnSearch As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnSaveDefaults As Infragistics.Win.Misc.UltraButton

End Class
