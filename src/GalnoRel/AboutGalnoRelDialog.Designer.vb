<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AboutGalnoRelDialog
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing AndAlso components IsNot Nothing Then
			components.Dispose()
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
	Friend WithEvents OkButton As Infragistics.Win.Misc.UltraButton
	Friend WithEvents VersionLabel As System.Windows.Forms.Label
	Friend WithEvents CopyrightText As Infragistics.Win.Misc.UltraLabel

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AboutGalnoRelDialog))
		Me.PictureBox1 = New System.Windows.Forms.PictureBox()
		Me.OkButton = New Infragistics.Win.Misc.UltraButton()
		Me.VersionLabel = New System.Windows.Forms.Label()
		Me.CopyrightText = New Infragistics.Win.Misc.UltraLabel()
		CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'PictureBox1
		'
		Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
		Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
		Me.PictureBox1.Name = "PictureBox1"
		Me.PictureBox1.Size = New System.Drawing.Size(296, 96)
		Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
		Me.PictureBox1.TabIndex = 0
		Me.PictureBox1.TabStop = False
		'
		'OkButton
		'
		Me.OkButton.DialogResult = System.Windows.Forms.DialogResult.OK
		Me.OkButton.Location = New System.Drawing.Point(108, 216)
		Me.OkButton.Name = "OkButton"
		Me.OkButton.Size = New System.Drawing.Size(75, 23)
		Me.OkButton.TabIndex = 1
		Me.OkButton.Text = "&Ok"
		'
		'VersionLabel
		'
		Me.VersionLabel.Location = New System.Drawing.Point(32, 108)
		Me.VersionLabel.Name = "VersionLabel"
		Me.VersionLabel.Size = New System.Drawing.Size(216, 16)
		Me.VersionLabel.TabIndex = 2
		Me.VersionLabel.Text = "Version:"
		'
		'CopyrightText
		'
		Me.CopyrightText.Location = New System.Drawing.Point(16, 140)
		Me.CopyrightText.Name = "CopyrightText"
		Me.CopyrightText.Size = New System.Drawing.Size(264, 64)
		Me.CopyrightText.TabIndex = 11
		Me.CopyrightText.Text = resources.GetString("CopyrightText.Text")
		'
		'AboutGalnoRelDialog
		'
		Me.AcceptButton = Me.OkButton
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(296, 251)
		Me.Controls.Add(Me.CopyrightText)
		Me.Controls.Add(Me.VersionLabel)
		Me.Controls.Add(Me.OkButton)
		Me.Controls.Add(Me.PictureBox1)
		Me.Font = New System.Drawing.Font("Arial", 8.25!)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "AboutGalnoRelDialog"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "About GalnoRel..."
		Me.TopMost = True
		CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub

End Class
