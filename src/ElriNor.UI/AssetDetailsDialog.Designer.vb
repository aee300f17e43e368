<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AssetDetailsDialog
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
        Me.tabAssets = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        CType(Me.tabAssets, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabAssets.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabAssets
        '
        Me.tabAssets.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabAssets.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabAssets.Location = New System.Drawing.Point(0, 0)
        Me.tabAssets.Name = "tabAssets"
        Me.tabAssets.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabAssets.Size = New System.Drawing.Size(784, 632)
        Me.tabAssets.TabIndex = 0
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(1, 20)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(780, 609)
        '
        'AssetDetailsDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 632)
        Me.Controls.Add(Me.tabAssets)
        Me.Name = "AssetDetailsDialog"
        Me.Text = "AssetDetailsDialog"
        CType(Me.tabAssets, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabAssets.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UltraTabControl1 As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents tabAssets As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
End Class
