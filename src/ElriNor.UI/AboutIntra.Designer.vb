Partial Class AboutIntra
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.VersionLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.OsLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.CompLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.WebLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.VersionOutput = New Infragistics.Win.Misc.UltraLabel()
        Me.OsOutput = New Infragistics.Win.Misc.UltraLabel()
        Me.CompOutput = New Infragistics.Win.Misc.UltraLabel()
        Me.WebLink = New System.Windows.Forms.LinkLabel()
        Me.OkButton = New Infragistics.Win.Misc.UltraButton()
        Me.LogfileButton = New Infragistics.Win.Misc.UltraButton()
        Me.CopyrightText = New Infragistics.Win.FormattedLinkLabel.UltraFormattedLinkLabel()
        Me.pbLogo = New System.Windows.Forms.PictureBox()
        Me.TargetFrameworkVersionLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.TargetFrameworkVersionOutput = New Infragistics.Win.Misc.UltraLabel()
        CType(Me.pbLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'VersionLabel
        '
        Appearance1.ForeColor = System.Drawing.Color.White
        Appearance1.TextVAlignAsString = "Middle"
        Me.VersionLabel.Appearance = Appearance1
        Me.VersionLabel.BackColorInternal = System.Drawing.Color.Transparent
        Me.VersionLabel.Location = New System.Drawing.Point(12, 148)
        Me.VersionLabel.Name = "VersionLabel"
        Me.VersionLabel.Size = New System.Drawing.Size(108, 23)
        Me.VersionLabel.TabIndex = 1
        Me.VersionLabel.Text = "Version:"
        '
        'OsLabel
        '
        Appearance2.ForeColor = System.Drawing.Color.White
        Appearance2.TextVAlignAsString = "Middle"
        Me.OsLabel.Appearance = Appearance2
        Me.OsLabel.BackColorInternal = System.Drawing.Color.Transparent
        Me.OsLabel.Location = New System.Drawing.Point(12, 172)
        Me.OsLabel.Name = "OsLabel"
        Me.OsLabel.Size = New System.Drawing.Size(108, 23)
        Me.OsLabel.TabIndex = 2
        Me.OsLabel.Text = "OS:"
        '
        'TargetFrameworkVersionLabel
        '
        Appearance2.ForeColor = System.Drawing.Color.White
        Appearance2.TextVAlignAsString = "Middle"
        Me.TargetFrameworkVersionLabel.Appearance = Appearance2
        Me.TargetFrameworkVersionLabel.BackColorInternal = System.Drawing.Color.Transparent
        Me.TargetFrameworkVersionLabel.Location = New System.Drawing.Point(12, 192)
        Me.TargetFrameworkVersionLabel.Name = "TargetFrameworkVersionLabel"
        Me.TargetFrameworkVersionLabel.Size = New System.Drawing.Size(108, 23)
        Me.TargetFrameworkVersionLabel.TabIndex = 2
        Me.TargetFrameworkVersionLabel.Text = ".NET Framework:"
        '
        'CompLabel
        '
        Appearance3.ForeColor = System.Drawing.Color.White
        Appearance3.TextVAlignAsString = "Middle"
        Me.CompLabel.Appearance = Appearance3
        Me.CompLabel.BackColorInternal = System.Drawing.Color.Transparent
        Me.CompLabel.Location = New System.Drawing.Point(12, 212)
        Me.CompLabel.Name = "CompLabel"
        Me.CompLabel.Size = New System.Drawing.Size(108, 23)
        Me.CompLabel.TabIndex = 3
        Me.CompLabel.Text = "Station Name:"
        '
        'WebLabel
        '
        Appearance4.ForeColor = System.Drawing.Color.White
        Appearance4.TextVAlignAsString = "Middle"
        Me.WebLabel.Appearance = Appearance4
        Me.WebLabel.BackColorInternal = System.Drawing.Color.Transparent
        Me.WebLabel.Location = New System.Drawing.Point(12, 232)
        Me.WebLabel.Name = "WebLabel"
        Me.WebLabel.Size = New System.Drawing.Size(108, 23)
        Me.WebLabel.TabIndex = 4
        Me.WebLabel.Text = "Website:"
        '
        'VersionOutput
        '
        Appearance5.ForeColor = System.Drawing.Color.White
        Appearance5.TextHAlignAsString = "Center"
        Appearance5.TextVAlignAsString = "Middle"
        Me.VersionOutput.Appearance = Appearance5
        Me.VersionOutput.BackColorInternal = System.Drawing.Color.Transparent
        Me.VersionOutput.Location = New System.Drawing.Point(128, 148)
        Me.VersionOutput.Name = "VersionOutput"
        Me.VersionOutput.Size = New System.Drawing.Size(264, 23)
        Me.VersionOutput.TabIndex = 5
        Me.VersionOutput.Text = "<version>"
        '
        'OsOutput
        '
        Appearance6.ForeColor = System.Drawing.Color.White
        Appearance6.TextHAlignAsString = "Center"
        Appearance6.TextVAlignAsString = "Middle"
        Me.OsOutput.Appearance = Appearance6
        Me.OsOutput.BackColorInternal = System.Drawing.Color.Transparent
        Me.OsOutput.Location = New System.Drawing.Point(128, 172)
        Me.OsOutput.Name = "OsOutput"
        Me.OsOutput.Size = New System.Drawing.Size(264, 23)
        Me.OsOutput.TabIndex = 6
        Me.OsOutput.Text = "<os>"
        '
        'TargetFrameworkVersionOutput
        '
        Appearance7.ForeColor = System.Drawing.Color.White
        Appearance7.TextHAlignAsString = "Center"
        Appearance7.TextVAlignAsString = "Middle"
        Me.TargetFrameworkVersionOutput.Appearance = Appearance7
        Me.TargetFrameworkVersionOutput.BackColorInternal = System.Drawing.Color.Transparent
        Me.TargetFrameworkVersionOutput.Location = New System.Drawing.Point(128, 192)
        Me.TargetFrameworkVersionOutput.Name = "TargetFrameworkVersionOutput"
        Me.TargetFrameworkVersionOutput.Size = New System.Drawing.Size(264, 23)
        Me.TargetFrameworkVersionOutput.TabIndex = 2
        Me.TargetFrameworkVersionOutput.Text = ""
        '
        'CompOutput
        '
        Appearance7.ForeColor = System.Drawing.Color.White
        Appearance7.TextHAlignAsString = "Center"
        Appearance7.TextVAlignAsString = "Middle"
        Me.CompOutput.Appearance = Appearance7
        Me.CompOutput.BackColorInternal = System.Drawing.Color.Transparent
        Me.CompOutput.Location = New System.Drawing.Point(128, 212)
        Me.CompOutput.Name = "CompOutput"
        Me.CompOutput.Size = New System.Drawing.Size(264, 23)
        Me.CompOutput.TabIndex = 7
        Me.CompOutput.Text = "<compname>"
        '
        'WebLink
        '
        Me.WebLink.BackColor = System.Drawing.Color.Transparent
        Me.WebLink.Location = New System.Drawing.Point(128, 232)
        Me.WebLink.Name = "WebLink"
        Me.WebLink.Size = New System.Drawing.Size(264, 23)
        Me.WebLink.TabIndex = 9
        Me.WebLink.TabStop = True
        Me.WebLink.Text = "<link>"
        Me.WebLink.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'OkButton
        '
        Me.OkButton.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.OkButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OkButton.Location = New System.Drawing.Point(316, 323)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Size = New System.Drawing.Size(75, 23)
        Me.OkButton.TabIndex = 11
        Me.OkButton.Text = "CLOSE"
        '
        'LogfileButton
        '
        Me.LogfileButton.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.LogfileButton.Location = New System.Drawing.Point(12, 323)
        Me.LogfileButton.Name = "LogfileButton"
        Me.LogfileButton.Size = New System.Drawing.Size(120, 23)
        Me.LogfileButton.TabIndex = 12
        Me.LogfileButton.Text = "SHOW EVENT LOG"
        '
        'CopyrightText
        '
        Me.CopyrightText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CopyrightText.BackColor = System.Drawing.Color.FromArgb(255, 128, 128)
        Me.CopyrightText.ForeColor = System.Drawing.Color.White
        Me.CopyrightText.Location = New System.Drawing.Point(12, 271)
        Me.CopyrightText.Name = "CopyrightText"
        Me.CopyrightText.Size = New System.Drawing.Size(380, 48)
        Me.CopyrightText.TabIndex = 14
        Me.CopyrightText.Text = "Intra, Intra Enterprise, Intra Pro and related components are all copyright by GarteTec  Any unauthorized reproduction or modification of the original work, documentation, or the like is prohibited."
        '
        'pbLogo
        '
        Me.pbLogo.Location = New System.Drawing.Point(146, 12)
        Me.pbLogo.Name = "pbLogo"
        Me.pbLogo.Size = New System.Drawing.Size(114, 114)
        Me.pbLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbLogo.TabIndex = 16
        Me.pbLogo.TabStop = False
        '
        'AboutIntra
        '
        Me.AcceptButton = Me.OkButton
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(255, 128, 128)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.CancelButton = Me.OkButton
        Me.ClientSize = New System.Drawing.Size(400, 354)
        Me.Controls.Add(Me.pbLogo)
        Me.Controls.Add(Me.CopyrightText)
        Me.Controls.Add(Me.LogfileButton)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.WebLink)
        Me.Controls.Add(Me.CompOutput)
        Me.Controls.Add(Me.OsOutput)
        Me.Controls.Add(Me.VersionOutput)
        Me.Controls.Add(Me.WebLabel)
        Me.Controls.Add(Me.CompLabel)
        Me.Controls.Add(Me.OsLabel)
        Me.Controls.Add(Me.VersionLabel)
        Me.Controls.Add(Me.TargetFrameworkVersionLabel)
        Me.Controls.Add(Me.TargetFrameworkVersionOutput)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AboutIntra"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "About Intra Enterprise Desktop Client"
        CType(Me.pbLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents VersionLabel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents OsLabel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents CompLabel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents WebLabel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents VersionOutput As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents OsOutput As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents CompOutput As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents OkButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents LogfileButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents WebLink As System.Windows.Forms.LinkLabel
    Friend WithEvents CopyrightText As Infragistics.Win.FormattedLinkLabel.UltraFormattedLinkLabel
    Friend WithEvents pbLogo As System.Windows.Forms.PictureBox
    Friend WithEvents TargetFrameworkVersionLabel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents TargetFrameworkVersionOutput As Infragistics.Win.Misc.UltraLabel
End Class
