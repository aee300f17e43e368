<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SignatureOptions
    Inherits ElriNor.UI.BaseOption

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If ctlSigCapOptions IsNot Nothing Then
                ctlSigCapOptions.Dispose()
                ctlSigCapOptions = Nothing
            End If
        Catch ex As Exception
        End Try
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Catch ex As Exception
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents EnableSignatureCaptureCheckBox As Infragistics.Win.UltraWinEditors.UltraCheckEditor

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.EnableSignatureCaptureCheckBox = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        CType(Me.EnableSignatureCaptureCheckBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'EnableSignatureCaptureCheckBox
        '
        Me.EnableSignatureCaptureCheckBox.Location = New System.Drawing.Point(8, 8)
        Me.EnableSignatureCaptureCheckBox.Name = "EnableSignatureCaptureCheckBox"
        Me.EnableSignatureCaptureCheckBox.Size = New System.Drawing.Size(240, 20)
        Me.EnableSignatureCaptureCheckBox.TabIndex = 0
        Me.EnableSignatureCaptureCheckBox.Text = "Enable Signature Capture"
        '
        'SignatureOptions
        '
        Me.Controls.Add(Me.EnableSignatureCaptureCheckBox)
        Me.Name = "SignatureOptions"
        CType(Me.EnableSignatureCaptureCheckBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
