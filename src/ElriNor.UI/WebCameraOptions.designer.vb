<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WebCameraOptions
    Inherits ElriNor.UI.BaseOption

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

    Friend WithEvents EnableWebCameraCheckBox As Infragistics.Win.UltraWinEditors.UltraCheckEditor

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.EnableWebCameraCheckBox = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        CType(Me.EnableWebCameraCheckBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'EnableWebCameraCheckBox
        '
        Me.EnableWebCameraCheckBox.Location = New System.Drawing.Point(12, 8)
        Me.EnableWebCameraCheckBox.Name = "EnableWebCameraCheckBox"
        Me.EnableWebCameraCheckBox.Size = New System.Drawing.Size(200, 20)
        Me.EnableWebCameraCheckBox.TabIndex = 9
        Me.EnableWebCameraCheckBox.Text = "Enable Web Camera"
        '
        'WebCameraOptions
        '
        Me.AccessibleDescription = "Default"
        Me.Controls.Add(Me.EnableWebCameraCheckBox)
        Me.Name = "WebCameraOptions"
        CType(Me.EnableWebCameraCheckBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
