<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class ElvetixOptions
    Inherits BaseOption

    <System.Diagnostics.DebuggerNonUserCode()>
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
    Friend WithEvents ElvetixOptionGroupBox As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents DefaultScreenLabel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents rbDefaultScreenRecUpd As System.Windows.Forms.RadioButton
    Friend WithEvents rbDefaultScreenSort As System.Windows.Forms.RadioButton
    Friend WithEvents ShortcutKeyLabel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents ShortcutKeyCombo As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents CustomCarrierCheckBox As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents IntrusiveFlagCheckBox As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents EnableItemHistoryCheckBox As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents gbDisplayOptions As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents LargeFontCheckBox As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents LargeIconMenuCheckBox As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents LargeIconToolbarCheckBox As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents ShowUnusedHistvarCheckBox As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents ShowUnusedItemvarCheckBox As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cboDefaultStatusRecUpd As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cboDefaultStatusSort As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents RecVerLabel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents SortLabel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents DefaultStatusLabel As Infragistics.Win.Misc.UltraLabel

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.ElvetixOptionGroupBox = New Infragistics.Win.Misc.UltraGroupBox()
        Me.cbAdvRelsEnabled = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.SortLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.RecVerLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.cboDefaultStatusSort = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.ShowUnusedHistvarCheckBox = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.ShowUnusedItemvarCheckBox = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.EnableItemHistoryCheckBox = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.IntrusiveFlagCheckBox = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.CustomCarrierCheckBox = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cboDefaultStatusRecUpd = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.ShortcutKeyCombo = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.ShortcutKeyLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.rbDefaultScreenSort = New System.Windows.Forms.RadioButton()
        Me.rbDefaultScreenRecUpd = New System.Windows.Forms.RadioButton()
        Me.DefaultScreenLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.DefaultStatusLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.gbDisplayOptions = New Infragistics.Win.Misc.UltraGroupBox()
        Me.LargeFontCheckBox = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.LargeIconMenuCheckBox = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.LargeIconToolbarCheckBox = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        CType(Me.ElvetixOptionGroupBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ElvetixOptionGroupBox.SuspendLayout()
        CType(Me.cbAdvRelsEnabled, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboDefaultStatusSort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ShowUnusedHistvarCheckBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ShowUnusedItemvarCheckBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EnableItemHistoryCheckBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IntrusiveFlagCheckBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CustomCarrierCheckBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboDefaultStatusRecUpd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ShortcutKeyCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbDisplayOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbDisplayOptions.SuspendLayout()
        CType(Me.LargeFontCheckBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LargeIconMenuCheckBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LargeIconToolbarCheckBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ElvetixOptionGroupBox
        '
        Me.ElvetixOptionGroupBox.Controls.Add(Me.cbAdvRelsEnabled)
        Me.ElvetixOptionGroupBox.Controls.Add(Me.SortLabel)
        Me.ElvetixOptionGroupBox.Controls.Add(Me.RecVerLabel)
        Me.ElvetixOptionGroupBox.Controls.Add(Me.cboDefaultStatusSort)
        Me.ElvetixOptionGroupBox.Controls.Add(Me.ShowUnusedHistvarCheckBox)
        Me.ElvetixOptionGroupBox.Controls.Add(Me.ShowUnusedItemvarCheckBox)
        Me.ElvetixOptionGroupBox.Controls.Add(Me.EnableItemHistoryCheckBox)
        Me.ElvetixOptionGroupBox.Controls.Add(Me.IntrusiveFlagCheckBox)
        Me.ElvetixOptionGroupBox.Controls.Add(Me.CustomCarrierCheckBox)
        Me.ElvetixOptionGroupBox.Controls.Add(Me.cboDefaultStatusRecUpd)
        Me.ElvetixOptionGroupBox.Controls.Add(Me.ShortcutKeyCombo)
        Me.ElvetixOptionGroupBox.Controls.Add(Me.ShortcutKeyLabel)
        Me.ElvetixOptionGroupBox.Controls.Add(Me.rbDefaultScreenSort)
        Me.ElvetixOptionGroupBox.Controls.Add(Me.rbDefaultScreenRecUpd)
        Me.ElvetixOptionGroupBox.Controls.Add(Me.DefaultScreenLabel)
        Me.ElvetixOptionGroupBox.Controls.Add(Me.DefaultStatusLabel)
        Me.ElvetixOptionGroupBox.Location = New System.Drawing.Point(8, 122)
        Me.ElvetixOptionGroupBox.Name = "ElvetixOptionGroupBox"
        Me.ElvetixOptionGroupBox.Size = New System.Drawing.Size(288, 327)
        Me.ElvetixOptionGroupBox.TabIndex = 0
        Me.ElvetixOptionGroupBox.Text = "Elvetix Options"
        '
        'cbAdvRelsEnabled
        '
        Me.cbAdvRelsEnabled.Location = New System.Drawing.Point(12, 234)
        Me.cbAdvRelsEnabled.Name = "cbAdvRelsEnabled"
        Me.cbAdvRelsEnabled.Size = New System.Drawing.Size(264, 20)
        Me.cbAdvRelsEnabled.TabIndex = 23
        Me.cbAdvRelsEnabled.Text = "Advanced Relationships Enabled"
        Me.cbAdvRelsEnabled.Visible = False
        '
        'SortLabel
        '
        Me.SortLabel.Location = New System.Drawing.Point(16, 68)
        Me.SortLabel.Name = "SortLabel"
        Me.SortLabel.Size = New System.Drawing.Size(100, 23)
        Me.SortLabel.TabIndex = 21
        Me.SortLabel.Text = "Sort:"
        '
        'RecVerLabel
        '
        Me.RecVerLabel.Location = New System.Drawing.Point(16, 44)
        Me.RecVerLabel.Name = "RecVerLabel"
        Me.RecVerLabel.Size = New System.Drawing.Size(136, 23)
        Me.RecVerLabel.TabIndex = 20
        Me.RecVerLabel.Text = "Receive and Verify:"
        '
        'cboDefaultStatusSort
        '
        Me.cboDefaultStatusSort.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.cboDefaultStatusSort.Location = New System.Drawing.Point(156, 68)
        Me.cboDefaultStatusSort.Name = "cboDefaultStatusSort"
        Me.cboDefaultStatusSort.Size = New System.Drawing.Size(120, 21)
        Me.cboDefaultStatusSort.TabIndex = 19
        '
        'ShowUnusedHistvarCheckBox
        '
        Me.ShowUnusedHistvarCheckBox.Location = New System.Drawing.Point(8, 298)
        Me.ShowUnusedHistvarCheckBox.Name = "ShowUnusedHistvarCheckBox"
        Me.ShowUnusedHistvarCheckBox.Size = New System.Drawing.Size(264, 20)
        Me.ShowUnusedHistvarCheckBox.TabIndex = 18
        Me.ShowUnusedHistvarCheckBox.Text = "Show Disabled History Variables"
        Me.ShowUnusedHistvarCheckBox.Visible = False
        '
        'ShowUnusedItemvarCheckBox
        '
        Me.ShowUnusedItemvarCheckBox.Location = New System.Drawing.Point(8, 272)
        Me.ShowUnusedItemvarCheckBox.Name = "ShowUnusedItemvarCheckBox"
        Me.ShowUnusedItemvarCheckBox.Size = New System.Drawing.Size(264, 20)
        Me.ShowUnusedItemvarCheckBox.TabIndex = 17
        Me.ShowUnusedItemvarCheckBox.Text = "Show Disabled Information Variables"
        Me.ShowUnusedItemvarCheckBox.Visible = False
        '
        'EnableItemHistoryCheckBox
        '
        Me.EnableItemHistoryCheckBox.Location = New System.Drawing.Point(12, 212)
        Me.EnableItemHistoryCheckBox.Name = "EnableItemHistoryCheckBox"
        Me.EnableItemHistoryCheckBox.Size = New System.Drawing.Size(264, 20)
        Me.EnableItemHistoryCheckBox.TabIndex = 16
        Me.EnableItemHistoryCheckBox.Text = "Enable Item History Panel"
        '
        'IntrusiveFlagCheckBox
        '
        Me.IntrusiveFlagCheckBox.Location = New System.Drawing.Point(12, 192)
        Me.IntrusiveFlagCheckBox.Name = "IntrusiveFlagCheckBox"
        Me.IntrusiveFlagCheckBox.Size = New System.Drawing.Size(264, 20)
        Me.IntrusiveFlagCheckBox.TabIndex = 15
        Me.IntrusiveFlagCheckBox.Text = "Enable Intrusive Flag Notification"
        '
        'CustomCarrierCheckBox
        '
        Me.CustomCarrierCheckBox.Location = New System.Drawing.Point(12, 172)
        Me.CustomCarrierCheckBox.Name = "CustomCarrierCheckBox"
        Me.CustomCarrierCheckBox.Size = New System.Drawing.Size(264, 20)
        Me.CustomCarrierCheckBox.TabIndex = 14
        Me.CustomCarrierCheckBox.Text = "Enable Custom Carrier on Load"
        '
        'cboDefaultStatusRecUpd
        '
        Me.cboDefaultStatusRecUpd.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.cboDefaultStatusRecUpd.Location = New System.Drawing.Point(156, 44)
        Me.cboDefaultStatusRecUpd.Name = "cboDefaultStatusRecUpd"
        Me.cboDefaultStatusRecUpd.Size = New System.Drawing.Size(120, 19)
        Me.cboDefaultStatusRecUpd.TabIndex = 7
        Me.cboDefaultStatusRecUpd.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'ShortcutKeyCombo
        '
        Me.ShortcutKeyCombo.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.ShortcutKeyCombo.Location = New System.Drawing.Point(124, 140)
        Me.ShortcutKeyCombo.Name = "ShortcutKeyCombo"
        Me.ShortcutKeyCombo.Size = New System.Drawing.Size(148, 21)
        Me.ShortcutKeyCombo.TabIndex = 6
        Me.ShortcutKeyCombo.Visible = False
        '
        'ShortcutKeyLabel
        '
        Me.ShortcutKeyLabel.Location = New System.Drawing.Point(4, 140)
        Me.ShortcutKeyLabel.Name = "ShortcutKeyLabel"
        Me.ShortcutKeyLabel.Size = New System.Drawing.Size(120, 23)
        Me.ShortcutKeyLabel.TabIndex = 5
        Me.ShortcutKeyLabel.Text = "Submit Shortcut:"
        Me.ShortcutKeyLabel.Visible = False
        '
        'rbDefaultScreenSort
        '
        Me.rbDefaultScreenSort.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbDefaultScreenSort.Location = New System.Drawing.Point(128, 112)
        Me.rbDefaultScreenSort.Name = "rbDefaultScreenSort"
        Me.rbDefaultScreenSort.Size = New System.Drawing.Size(120, 24)
        Me.rbDefaultScreenSort.TabIndex = 4
        Me.rbDefaultScreenSort.Text = "Sort"
        '
        'rbDefaultScreenRecUpd
        '
        Me.rbDefaultScreenRecUpd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbDefaultScreenRecUpd.Location = New System.Drawing.Point(128, 92)
        Me.rbDefaultScreenRecUpd.Name = "rbDefaultScreenRecUpd"
        Me.rbDefaultScreenRecUpd.Size = New System.Drawing.Size(120, 24)
        Me.rbDefaultScreenRecUpd.TabIndex = 3
        Me.rbDefaultScreenRecUpd.Text = "Receive/Verify"
        '
        'DefaultScreenLabel
        '
        Me.DefaultScreenLabel.Location = New System.Drawing.Point(4, 92)
        Me.DefaultScreenLabel.Name = "DefaultScreenLabel"
        Me.DefaultScreenLabel.Size = New System.Drawing.Size(104, 23)
        Me.DefaultScreenLabel.TabIndex = 2
        Me.DefaultScreenLabel.Text = "Default Screen:"
        '
        'DefaultStatusLabel
        '
        Me.DefaultStatusLabel.Location = New System.Drawing.Point(4, 20)
        Me.DefaultStatusLabel.Name = "DefaultStatusLabel"
        Me.DefaultStatusLabel.Size = New System.Drawing.Size(100, 23)
        Me.DefaultStatusLabel.TabIndex = 0
        Me.DefaultStatusLabel.Text = "Default Status:"
        '
        'gbDisplayOptions
        '
        Me.gbDisplayOptions.Controls.Add(Me.LargeFontCheckBox)
        Me.gbDisplayOptions.Controls.Add(Me.LargeIconMenuCheckBox)
        Me.gbDisplayOptions.Controls.Add(Me.LargeIconToolbarCheckBox)
        Me.gbDisplayOptions.Location = New System.Drawing.Point(8, 0)
        Me.gbDisplayOptions.Name = "UltraGroupBox1"
        Me.gbDisplayOptions.Size = New System.Drawing.Size(288, 122)
        Me.gbDisplayOptions.TabIndex = 15
        Me.gbDisplayOptions.Text = "Display Options"
        '
        'LargeFontCheckBox
        '
        Me.LargeFontCheckBox.Location = New System.Drawing.Point(8, 64)
        Me.LargeFontCheckBox.Name = "LargeFontCheckBox"
        Me.LargeFontCheckBox.Size = New System.Drawing.Size(272, 20)
        Me.LargeFontCheckBox.TabIndex = 22
        Me.LargeFontCheckBox.Text = "Use Large Font   *Requires Restart*"
        '
        'LargeIconMenuCheckBox
        '
        Me.LargeIconMenuCheckBox.Location = New System.Drawing.Point(8, 44)
        Me.LargeIconMenuCheckBox.Name = "LargeIconMenuCheckBox"
        Me.LargeIconMenuCheckBox.Size = New System.Drawing.Size(272, 20)
        Me.LargeIconMenuCheckBox.TabIndex = 21
        Me.LargeIconMenuCheckBox.Text = "Use Large Icons in Menu"
        '
        'LargeIconToolbarCheckBox
        '
        Me.LargeIconToolbarCheckBox.Location = New System.Drawing.Point(8, 24)
        Me.LargeIconToolbarCheckBox.Name = "LargeIconToolbarCheckBox"
        Me.LargeIconToolbarCheckBox.Size = New System.Drawing.Size(272, 20)
        Me.LargeIconToolbarCheckBox.TabIndex = 20
        Me.LargeIconToolbarCheckBox.Text = "Use Large Icons on Toolbar"
        '
        'ElvetixOptions
        '
        Me.Controls.Add(Me.gbDisplayOptions)
        Me.Controls.Add(Me.ElvetixOptionGroupBox)
        Me.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.Name = "ElvetixOptions"
        Me.Size = New System.Drawing.Size(304, 431)
        CType(Me.ElvetixOptionGroupBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ElvetixOptionGroupBox.ResumeLayout(False)
        Me.ElvetixOptionGroupBox.PerformLayout()
        CType(Me.cbAdvRelsEnabled, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboDefaultStatusSort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ShowUnusedHistvarCheckBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ShowUnusedItemvarCheckBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EnableItemHistoryCheckBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IntrusiveFlagCheckBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CustomCarrierCheckBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboDefaultStatusRecUpd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ShortcutKeyCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbDisplayOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbDisplayOptions.ResumeLayout(False)
        CType(Me.LargeFontCheckBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LargeIconMenuCheckBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LargeIconToolbarCheckBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cbAdvRelsEnabled As Infragistics.Win.UltraWinEditors.UltraCheckEditor

End Class
