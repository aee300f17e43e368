Partial Class ReconnectDialog
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents ReconnNowButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ExitAppButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents AutoButton As Infragistics.Win.Misc.UltraButton

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ReconnectDialog))
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.ReconnNowButton = New Infragistics.Win.Misc.UltraButton()
        Me.ExitAppButton = New Infragistics.Win.Misc.UltraButton()
        Me.AutoButton = New Infragistics.Win.Misc.UltraButton()
        Me.SuspendLayout()
        '
        'UltraLabel1
        '
        Appearance1.TextHAlignAsString = "Center"
        Appearance1.TextVAlignAsString = "Middle"
        Me.UltraLabel1.Appearance = Appearance1
        Me.UltraLabel1.Location = New System.Drawing.Point(8, 8)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(420, 36)
        Me.UltraLabel1.TabIndex = 0
        Me.UltraLabel1.Text = "The connection was lost to the remote server.  You have these options:"
        '
        'ReconnNowButton
        '
        Appearance2.BackColor = System.Drawing.Color.Orange
        Appearance2.BackColor2 = System.Drawing.Color.Orange
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Me.ReconnNowButton.Appearance = Appearance2
        Me.ReconnNowButton.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Appearance3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(204, Byte), Integer))
        Appearance3.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(208, Byte), Integer), CType(CType(145, Byte), Integer))
        Me.ReconnNowButton.HotTrackAppearance = Appearance3
        Me.ReconnNowButton.Location = New System.Drawing.Point(204, 52)
        Me.ReconnNowButton.Name = "ReconnNowButton"
        Appearance4.BackColor = System.Drawing.Color.OrangeRed
        Appearance4.BackColor2 = System.Drawing.Color.Orange
        Me.ReconnNowButton.PressedAppearance = Appearance4
        Me.ReconnNowButton.Size = New System.Drawing.Size(116, 23)
        Me.ReconnNowButton.TabIndex = 1
        Me.ReconnNowButton.Text = "Reconnect Now"
        Me.ReconnNowButton.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.ReconnNowButton.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.ReconnNowButton.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'ExitAppButton
        '
        Appearance5.BackColor = System.Drawing.Color.Orange
        Appearance5.BackColor2 = System.Drawing.Color.Orange
        Appearance5.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Me.ExitAppButton.Appearance = Appearance5
        Me.ExitAppButton.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Appearance6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(204, Byte), Integer))
        Appearance6.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(208, Byte), Integer), CType(CType(145, Byte), Integer))
        Me.ExitAppButton.HotTrackAppearance = Appearance6
        Me.ExitAppButton.Location = New System.Drawing.Point(324, 52)
        Me.ExitAppButton.Name = "ExitAppButton"
        Appearance7.BackColor = System.Drawing.Color.OrangeRed
        Appearance7.BackColor2 = System.Drawing.Color.Orange
        Me.ExitAppButton.PressedAppearance = Appearance7
        Me.ExitAppButton.Size = New System.Drawing.Size(104, 23)
        Me.ExitAppButton.TabIndex = 2
        Me.ExitAppButton.Text = "Exit ZenneRix"
        Me.ExitAppButton.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.ExitAppButton.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.ExitAppButton.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'AutoButton
        '
        Me.AutoButton.AcceptsFocus = False
        Appearance8.BackColor = System.Drawing.Color.Orange
        Appearance8.BackColor2 = System.Drawing.Color.Orange
        Appearance8.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Me.AutoButton.Appearance = Appearance8
        Me.AutoButton.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Appearance9.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(204, Byte), Integer))
        Appearance9.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(208, Byte), Integer), CType(CType(145, Byte), Integer))
        Me.AutoButton.HotTrackAppearance = Appearance9
        Me.AutoButton.Location = New System.Drawing.Point(8, 52)
        Me.AutoButton.Name = "AutoButton"
        Appearance10.BackColor = System.Drawing.Color.OrangeRed
        Appearance10.BackColor2 = System.Drawing.Color.Orange
        Me.AutoButton.PressedAppearance = Appearance10
        Me.AutoButton.Size = New System.Drawing.Size(192, 23)
        Me.AutoButton.TabIndex = 3
        Me.AutoButton.Text = "Auto Reconnect in second(s)"
        Me.AutoButton.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.AutoButton.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.AutoButton.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'ReconnectDialog
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(434, 83)
        Me.Controls.Add(Me.AutoButton)
        Me.Controls.Add(Me.ExitAppButton)
        Me.Controls.Add(Me.ReconnNowButton)
        Me.Controls.Add(Me.UltraLabel1)
        Me.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ReconnectDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Attempting to Reconnect..."
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub

End Class
