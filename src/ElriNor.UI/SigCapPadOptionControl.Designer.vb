<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SigCapPadOptionControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If SignatureCaptureControl1 IsNot Nothing Then
                SignatureCaptureControl1.SetTabletState(False)
                SignatureCaptureControl1.Dispose()
                SignatureCaptureControl1 = Nothing
            End If
        Catch ex As Exception

        End Try
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.SigSensLabel = New Infragistics.Win.Misc.UltraLabel
        Me.SigSensTrackBar = New System.Windows.Forms.TrackBar
        Me.LessLabel = New Infragistics.Win.Misc.UltraLabel
        Me.MoreLabel = New Infragistics.Win.Misc.UltraLabel
        Me.TestAreaGroupBox = New Infragistics.Win.Misc.UltraGroupBox
        Me.SignatureCaptureControl1 = New TopazSignatureCapPadControl
        CType(Me.SigSensTrackBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TestAreaGroupBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TestAreaGroupBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'SigSensLabel
        '
        appearance2.TextVAlignAsString = "Middle"
        Me.SigSensLabel.Appearance = appearance2
        Me.SigSensLabel.Location = New System.Drawing.Point(14, 3)
        Me.SigSensLabel.Name = "SigSensLabel"
        Me.SigSensLabel.Size = New System.Drawing.Size(164, 16)
        Me.SigSensLabel.TabIndex = 10
        Me.SigSensLabel.Text = "Signature Sensitivity:"
        '
        'SigSensTrackBar
        '
        Me.SigSensTrackBar.LargeChange = 1
        Me.SigSensTrackBar.Location = New System.Drawing.Point(14, 25)
        Me.SigSensTrackBar.Maximum = 25
        Me.SigSensTrackBar.Name = "SigSensTrackBar"
        Me.SigSensTrackBar.Size = New System.Drawing.Size(237, 45)
        Me.SigSensTrackBar.TabIndex = 11
        '
        'LessLabel
        '
        appearance1.TextHAlignAsString = "Right"
        appearance1.TextVAlignAsString = "Middle"
        Me.LessLabel.Appearance = appearance1
        Me.LessLabel.Location = New System.Drawing.Point(208, 63)
        Me.LessLabel.Name = "LessLabel"
        Me.LessLabel.Size = New System.Drawing.Size(36, 16)
        Me.LessLabel.TabIndex = 13
        Me.LessLabel.Text = "Less"
        '
        'MoreLabel
        '
        appearance3.TextVAlignAsString = "Middle"
        Me.MoreLabel.Appearance = appearance3
        Me.MoreLabel.Location = New System.Drawing.Point(18, 63)
        Me.MoreLabel.Name = "MoreLabel"
        Me.MoreLabel.Size = New System.Drawing.Size(40, 16)
        Me.MoreLabel.TabIndex = 12
        Me.MoreLabel.Text = "More"
        '
        'TestAreaGroupBox
        '
        Me.TestAreaGroupBox.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.MiddleLeft
        Me.TestAreaGroupBox.Controls.Add(Me.SignatureCaptureControl1)
        Me.TestAreaGroupBox.Location = New System.Drawing.Point(2, 96)
        Me.TestAreaGroupBox.Name = "TestAreaGroupBox"
        Me.TestAreaGroupBox.Size = New System.Drawing.Size(249, 116)
        Me.TestAreaGroupBox.TabIndex = 14
        Me.TestAreaGroupBox.Text = "TEST AREA"
        '
        'SignatureCaptureControl1
        '
        Me.SignatureCaptureControl1.Location = New System.Drawing.Point(6, 22)
        Me.SignatureCaptureControl1.Name = "SignatureCaptureControl1"
        Me.SignatureCaptureControl1.SigCapPadEnabled = False
        Me.SignatureCaptureControl1.Size = New System.Drawing.Size(236, 102)
        Me.SignatureCaptureControl1.TabIndex = 0
        '
        'SigCapPadOptionControl
        '
        Me.AccessibleDescription = "Default"
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TestAreaGroupBox)
        Me.Controls.Add(Me.LessLabel)
        Me.Controls.Add(Me.MoreLabel)
        Me.Controls.Add(Me.SigSensTrackBar)
        Me.Controls.Add(Me.SigSensLabel)
        Me.Name = "SigCapPadOptionControl"
        Me.Size = New System.Drawing.Size(265, 222)
        CType(Me.SigSensTrackBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TestAreaGroupBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TestAreaGroupBox.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents SigSensLabel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents SigSensTrackBar As System.Windows.Forms.TrackBar
    Friend WithEvents LessLabel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents MoreLabel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents TestAreaGroupBox As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents SignatureCaptureControl1 As TopazSignatureCapPadControl

End Class
