<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RecipientInputControl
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
        Dim EditorButton8 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("Search")
        Me.txtCurrentId = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        CType(Me.txtCurrentId, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtCurrentId
        '
        EditorButton8.Key = "Search"
        Me.txtCurrentId.ButtonsRight.Add(EditorButton8)
        Me.txtCurrentId.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtCurrentId.Location = New System.Drawing.Point(0, 0)
        Me.txtCurrentId.Name = "txtCurrentId"
        Me.txtCurrentId.Size = New System.Drawing.Size(360, 21)
        Me.txtCurrentId.TabIndex = 0
        '
        'RecipientInputControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.txtCurrentId)
        Me.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Name = "RecipientInputControl"
        Me.Size = New System.Drawing.Size(360, 30)
        CType(Me.txtCurrentId, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtCurrentId As Infragistics.Win.UltraWinEditors.UltraTextEditor

End Class
