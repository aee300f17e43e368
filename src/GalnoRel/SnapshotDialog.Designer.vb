<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SnapshotDialog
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

    Friend WithEvents AvaliableDevicesGroupBox As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UseImageButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents SaveSnapshotButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents RefreshButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ListedDevicesListBox As System.Windows.Forms.ListBox
    Friend WithEvents ExitButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents WebcamPreviewBox As System.Windows.Forms.PictureBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SnapshotDialog))
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.AvaliableDevicesGroupBox = New Infragistics.Win.Misc.UltraGroupBox()
        Me.ListedDevicesListBox = New System.Windows.Forms.ListBox()
        Me.UseImageButton = New Infragistics.Win.Misc.UltraButton()
        Me.SaveSnapshotButton = New Infragistics.Win.Misc.UltraButton()
        Me.RefreshButton = New Infragistics.Win.Misc.UltraButton()
        Me.ExitButton = New Infragistics.Win.Misc.UltraButton()
        Me.WebcamPreviewBox = New System.Windows.Forms.PictureBox()
        CType(Me.AvaliableDevicesGroupBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.AvaliableDevicesGroupBox.SuspendLayout()
        CType(Me.WebcamPreviewBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'AvaliableDevicesGroupBox
        '
        Me.AvaliableDevicesGroupBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AvaliableDevicesGroupBox.Controls.Add(Me.ListedDevicesListBox)
        Appearance1.BackColor = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(155, Byte), Integer), CType(CType(156, Byte), Integer))
        Appearance1.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(123, Byte), Integer))
        Appearance1.FontData.BoldAsString = "True"
        Appearance1.ForeColor = System.Drawing.Color.White
        Me.AvaliableDevicesGroupBox.HeaderAppearance = Appearance1
        Me.AvaliableDevicesGroupBox.Location = New System.Drawing.Point(8, 12)
        Me.AvaliableDevicesGroupBox.Name = "AvaliableDevicesGroupBox"
        Me.AvaliableDevicesGroupBox.Size = New System.Drawing.Size(200, 248)
        Me.AvaliableDevicesGroupBox.TabIndex = 0
        Me.AvaliableDevicesGroupBox.Text = "Avaliable Devices"
        Me.AvaliableDevicesGroupBox.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'ListedDevicesListBox
        '
        Me.ListedDevicesListBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListedDevicesListBox.ItemHeight = 14
        Me.ListedDevicesListBox.Location = New System.Drawing.Point(12, 24)
        Me.ListedDevicesListBox.Name = "ListedDevicesListBox"
        Me.ListedDevicesListBox.Size = New System.Drawing.Size(176, 214)
        Me.ListedDevicesListBox.TabIndex = 0
        '
        'UseImageButton
        '
        Me.UseImageButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance2.BackColor = System.Drawing.Color.Orange
        Appearance2.BackColor2 = System.Drawing.Color.Orange
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        Me.UseImageButton.Appearance = Appearance2
        Me.UseImageButton.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2013Button
        Appearance3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(204, Byte), Integer))
        Appearance3.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(208, Byte), Integer), CType(CType(145, Byte), Integer))
        Me.UseImageButton.HotTrackAppearance = Appearance3
        Me.UseImageButton.Location = New System.Drawing.Point(252, 268)
        Me.UseImageButton.Name = "UseImageButton"
        Appearance4.BackColor = System.Drawing.Color.OrangeRed
        Appearance4.BackColor2 = System.Drawing.Color.Orange
        Me.UseImageButton.PressedAppearance = Appearance4
        Me.UseImageButton.Size = New System.Drawing.Size(112, 23)
        Me.UseImageButton.TabIndex = 2
        Me.UseImageButton.Text = "Use Snapshot"
        '
        'SaveSnapshotButton
        '
        Me.SaveSnapshotButton.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Appearance5.BackColor = System.Drawing.Color.Orange
        Appearance5.BackColor2 = System.Drawing.Color.Orange
        Appearance5.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance5.Image = CType(resources.GetObject("Appearance5.Image"), Object)
        Me.SaveSnapshotButton.Appearance = Appearance5
        Me.SaveSnapshotButton.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2013Button
        Appearance6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(204, Byte), Integer))
        Appearance6.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(208, Byte), Integer), CType(CType(145, Byte), Integer))
        Me.SaveSnapshotButton.HotTrackAppearance = Appearance6
        Me.SaveSnapshotButton.Location = New System.Drawing.Point(132, 268)
        Me.SaveSnapshotButton.Name = "SaveSnapshotButton"
        Appearance7.BackColor = System.Drawing.Color.OrangeRed
        Appearance7.BackColor2 = System.Drawing.Color.Orange
        Me.SaveSnapshotButton.PressedAppearance = Appearance7
        Me.SaveSnapshotButton.Size = New System.Drawing.Size(112, 23)
        Me.SaveSnapshotButton.TabIndex = 3
        Me.SaveSnapshotButton.Text = "Take Snapshot"
        '
        'RefreshButton
        '
        Me.RefreshButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Appearance8.BackColor = System.Drawing.Color.Orange
        Appearance8.BackColor2 = System.Drawing.Color.Orange
        Appearance8.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance8.Image = CType(resources.GetObject("Appearance8.Image"), Object)
        Me.RefreshButton.Appearance = Appearance8
        Me.RefreshButton.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2013Button
        Appearance9.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(204, Byte), Integer))
        Appearance9.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(208, Byte), Integer), CType(CType(145, Byte), Integer))
        Me.RefreshButton.HotTrackAppearance = Appearance9
        Me.RefreshButton.Location = New System.Drawing.Point(12, 268)
        Me.RefreshButton.Name = "RefreshButton"
        Appearance10.BackColor = System.Drawing.Color.OrangeRed
        Appearance10.BackColor2 = System.Drawing.Color.Orange
        Me.RefreshButton.PressedAppearance = Appearance10
        Me.RefreshButton.Size = New System.Drawing.Size(112, 23)
        Me.RefreshButton.TabIndex = 4
        Me.RefreshButton.Text = "Refresh/Restart"
        '
        'ExitButton
        '
        Me.ExitButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance11.BackColor = System.Drawing.Color.Orange
        Appearance11.BackColor2 = System.Drawing.Color.Orange
        Appearance11.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance11.Image = CType(resources.GetObject("Appearance11.Image"), Object)
        Me.ExitButton.Appearance = Appearance11
        Me.ExitButton.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2013Button
        Me.ExitButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Appearance12.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(204, Byte), Integer))
        Appearance12.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(208, Byte), Integer), CType(CType(145, Byte), Integer))
        Me.ExitButton.HotTrackAppearance = Appearance12
        Me.ExitButton.Location = New System.Drawing.Point(458, 268)
        Me.ExitButton.Name = "ExitButton"
        Appearance13.BackColor = System.Drawing.Color.OrangeRed
        Appearance13.BackColor2 = System.Drawing.Color.Orange
        Me.ExitButton.PressedAppearance = Appearance13
        Me.ExitButton.Size = New System.Drawing.Size(64, 23)
        Me.ExitButton.TabIndex = 5
        Me.ExitButton.Text = "Exit"
        '
        'WebcamPreviewBox
        '
        Me.WebcamPreviewBox.BackColor = System.Drawing.Color.White
        Me.WebcamPreviewBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.WebcamPreviewBox.Location = New System.Drawing.Point(216, 12)
        Me.WebcamPreviewBox.Name = "WebcamPreviewBox"
        Me.WebcamPreviewBox.Size = New System.Drawing.Size(308, 248)
        Me.WebcamPreviewBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.WebcamPreviewBox.TabIndex = 6
        Me.WebcamPreviewBox.TabStop = False
        '
        'SnapshotDialog
        '
        Me.AcceptButton = Me.UseImageButton
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.ExitButton
        Me.ClientSize = New System.Drawing.Size(534, 297)
        Me.Controls.Add(Me.WebcamPreviewBox)
        Me.Controls.Add(Me.ExitButton)
        Me.Controls.Add(Me.RefreshButton)
        Me.Controls.Add(Me.SaveSnapshotButton)
        Me.Controls.Add(Me.UseImageButton)
        Me.Controls.Add(Me.AvaliableDevicesGroupBox)
        Me.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SnapshotDialog"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Take a Snapshot..."
        Me.TopMost = True
        CType(Me.AvaliableDevicesGroupBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.AvaliableDevicesGroupBox.ResumeLayout(False)
        CType(Me.WebcamPreviewBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
