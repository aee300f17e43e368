<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class IDScanOptions
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents CancelButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents VariableAssignmentGrid As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents DelimiterTextBox As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents FilenameTextBox As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents OkButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents IdPictureOptions As Infragistics.Win.UltraWinEditors.UltraOptionSet

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand2 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("ID", -1)
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Name")
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Value")
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ScrollBarLook1 As Infragistics.Win.UltraWinScrollBar.ScrollBarLook = New Infragistics.Win.UltraWinScrollBar.ScrollBarLook()
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.DelimiterTextBox = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.FilenameTextBox = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.OkButton = New Infragistics.Win.Misc.UltraButton()
        Me.CancelButton = New Infragistics.Win.Misc.UltraButton()
        Me.VariableAssignmentGrid = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.IdPictureOptions = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        CType(Me.DelimiterTextBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FilenameTextBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VariableAssignmentGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IdPictureOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraLabel1
        '
        Appearance1.TextVAlignAsString = "Middle"
        Me.UltraLabel1.Appearance = Appearance1
        Me.UltraLabel1.Location = New System.Drawing.Point(8, 8)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(116, 23)
        Me.UltraLabel1.TabIndex = 0
        Me.UltraLabel1.Text = "Default Delimiter:"
        '
        'UltraLabel2
        '
        Appearance2.TextVAlignAsString = "Middle"
        Me.UltraLabel2.Appearance = Appearance2
        Me.UltraLabel2.Location = New System.Drawing.Point(8, 32)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel2.TabIndex = 1
        Me.UltraLabel2.Text = "File Name:"
        '
        'DelimiterTextBox
        '
        Appearance3.TextHAlignAsString = "Center"
        Appearance3.TextVAlignAsString = "Middle"
        Me.DelimiterTextBox.Appearance = Appearance3
        Me.DelimiterTextBox.Location = New System.Drawing.Point(124, 8)
        Me.DelimiterTextBox.MaxLength = 1
        Me.DelimiterTextBox.Name = "DelimiterTextBox"
        Me.DelimiterTextBox.Size = New System.Drawing.Size(20, 19)
        Me.DelimiterTextBox.TabIndex = 2
        '
        'FilenameTextBox
        '
        Me.FilenameTextBox.Location = New System.Drawing.Point(124, 36)
        Me.FilenameTextBox.Name = "FilenameTextBox"
        Me.FilenameTextBox.Size = New System.Drawing.Size(160, 19)
        Me.FilenameTextBox.TabIndex = 3
        '
        'OkButton
        '
        Me.OkButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OkButton.Location = New System.Drawing.Point(68, 300)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Size = New System.Drawing.Size(75, 23)
        Me.OkButton.TabIndex = 4
        Me.OkButton.Text = "&OK"
        '
        'CancelButton
        '
        Appearance15.BackColor = System.Drawing.Color.Orange
        Me.CancelButton.Appearance = Appearance15
        Me.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton.Location = New System.Drawing.Point(148, 300)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.Size = New System.Drawing.Size(75, 23)
        Me.CancelButton.TabIndex = 5
        Me.CancelButton.Text = "&Cancel"
        '
        'VariableAssignmentGrid
        '
        Appearance8.BackColor = System.Drawing.Color.White
        Me.VariableAssignmentGrid.DisplayLayout.Appearance = Appearance8
        Me.VariableAssignmentGrid.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn4.Header.VisiblePosition = 0
        UltraGridColumn4.Width = 141
        UltraGridColumn5.Header.VisiblePosition = 1
        UltraGridColumn5.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
        UltraGridColumn5.Width = 133
        UltraGridBand2.Columns.AddRange(New Object() {UltraGridColumn4, UltraGridColumn5})
        Me.VariableAssignmentGrid.DisplayLayout.BandsSerializer.Add(UltraGridBand2)
        Appearance23.BackColor = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(155, Byte), Integer), CType(CType(156, Byte), Integer))
        Appearance23.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(123, Byte), Integer))
        Appearance23.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance23.FontData.BoldAsString = "True"
        Appearance23.FontData.Name = "Arial"
        Appearance23.FontData.SizeInPoints = 10.0!
        Appearance23.ForeColor = System.Drawing.Color.White
        Appearance23.TextHAlignAsString = "Center"
        Appearance23.TextVAlignAsString = "Middle"
        Appearance23.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        Me.VariableAssignmentGrid.DisplayLayout.CaptionAppearance = Appearance23
        Appearance28.BackColor = System.Drawing.Color.Transparent
        Me.VariableAssignmentGrid.DisplayLayout.Override.CardAreaAppearance = Appearance28
        Appearance27.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.VariableAssignmentGrid.DisplayLayout.Override.CellAppearance = Appearance27
        Appearance29.BackColor = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(155, Byte), Integer), CType(CType(156, Byte), Integer))
        Appearance29.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(123, Byte), Integer))
        Appearance29.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance29.FontData.BoldAsString = "True"
        Appearance29.FontData.Name = "Arial"
        Appearance29.FontData.SizeInPoints = 10.0!
        Appearance29.ForeColor = System.Drawing.Color.White
        Appearance29.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        Me.VariableAssignmentGrid.DisplayLayout.Override.HeaderAppearance = Appearance29
        Appearance47.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.VariableAssignmentGrid.DisplayLayout.Override.RowAppearance = Appearance47
        Appearance48.BackColor = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(155, Byte), Integer), CType(CType(156, Byte), Integer))
        Appearance48.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(123, Byte), Integer))
        Appearance48.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance48.ForeColor = System.Drawing.Color.White
        Me.VariableAssignmentGrid.DisplayLayout.Override.RowSelectorAppearance = Appearance48
        Me.VariableAssignmentGrid.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance49.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(148, Byte), Integer))
        Appearance49.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(149, Byte), Integer), CType(CType(21, Byte), Integer))
        Appearance49.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance49.ForeColor = System.Drawing.Color.Black
        Me.VariableAssignmentGrid.DisplayLayout.Override.SelectedRowAppearance = Appearance49
        Appearance50.BackColor = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(155, Byte), Integer), CType(CType(156, Byte), Integer))
        Appearance50.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(123, Byte), Integer))
        Appearance50.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        ScrollBarLook1.Appearance = Appearance50
        Appearance51.ForeColor = System.Drawing.Color.White
        ScrollBarLook1.ButtonAppearance = Appearance51
        Appearance52.BackColor = System.Drawing.Color.Gainsboro
        Appearance52.BackGradientStyle = Infragistics.Win.GradientStyle.None
        ScrollBarLook1.TrackAppearance = Appearance52
        Me.VariableAssignmentGrid.DisplayLayout.ScrollBarLook = ScrollBarLook1
        Me.VariableAssignmentGrid.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Appearance53.BackColor = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(155, Byte), Integer), CType(CType(156, Byte), Integer))
        Appearance53.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(123, Byte), Integer))
        Appearance53.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Me.VariableAssignmentGrid.DisplayLayout.SplitterBarHorizontalAppearance = Appearance53
        Appearance54.BackColor = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(155, Byte), Integer), CType(CType(156, Byte), Integer))
        Appearance54.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(123, Byte), Integer))
        Appearance54.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Me.VariableAssignmentGrid.DisplayLayout.SplitterBarVerticalAppearance = Appearance54
        Me.VariableAssignmentGrid.Location = New System.Drawing.Point(8, 124)
        Me.VariableAssignmentGrid.Name = "VariableAssignmentGrid"
        Me.VariableAssignmentGrid.Size = New System.Drawing.Size(276, 168)
        Me.VariableAssignmentGrid.TabIndex = 6
        Me.VariableAssignmentGrid.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.VariableAssignmentGrid.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'UltraLabel3
        '
        Appearance16.TextVAlignAsString = "Middle"
        Me.UltraLabel3.Appearance = Appearance16
        Me.UltraLabel3.Location = New System.Drawing.Point(8, 56)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel3.TabIndex = 7
        Me.UltraLabel3.Text = "Type of Photo:"
        Me.UltraLabel3.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.UltraLabel3.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'IdPictureOptions
        '
        Me.IdPictureOptions.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        ValueListItem1.DataValue = 0
        ValueListItem1.DisplayText = "Full Picture"
        ValueListItem2.DataValue = 1
        ValueListItem2.DisplayText = "Face Only"
        ValueListItem3.DataValue = 2
        ValueListItem3.DisplayText = "Signature Only"
        Me.IdPictureOptions.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3})
        Me.IdPictureOptions.ItemSpacingHorizontal = 5
        Me.IdPictureOptions.ItemSpacingVertical = 5
        Me.IdPictureOptions.Location = New System.Drawing.Point(108, 60)
        Me.IdPictureOptions.Name = "IdPictureOptions"
        Me.IdPictureOptions.Size = New System.Drawing.Size(176, 64)
        Me.IdPictureOptions.TabIndex = 8
        Me.IdPictureOptions.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.IdPictureOptions.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'IDScanOptions
        '
        Me.AcceptButton = Me.OkButton
        MyBase.CancelButton = Me.CancelButton
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(292, 328)
        Me.Controls.Add(Me.IdPictureOptions)
        Me.Controls.Add(Me.UltraLabel3)
        Me.Controls.Add(Me.VariableAssignmentGrid)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.FilenameTextBox)
        Me.Controls.Add(Me.DelimiterTextBox)
        Me.Controls.Add(Me.UltraLabel2)
        Me.Controls.Add(Me.UltraLabel1)
        Me.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "IDScanOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ID Scanner Options"
        Me.TopMost = True
        CType(Me.DelimiterTextBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FilenameTextBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VariableAssignmentGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IdPictureOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
