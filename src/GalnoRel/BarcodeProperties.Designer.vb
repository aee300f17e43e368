<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BarcodeProperties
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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("", -1)
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Me.BarcodeTypeLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.TextFontLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.RotateLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.PropertiesGroupBox = New Infragistics.Win.Misc.UltraGroupBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.txtBarcodeWidth = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.neBarHeight = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.cboRotate = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.BarWidthLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.cboBarcodeType = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.HeightLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.cboTextFont = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.ShowBorderCheckBox = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.ShowTextCheckBox = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.ChecksumCheckBox = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.CustomTextLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.DescriptionLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.txtBarcodeText = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtBarcodeCustomText = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.BarcodeLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.txtBarcodeDescription = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.PreviewGroupBox = New Infragistics.Win.Misc.UltraGroupBox()
        Me.InsertButton = New Infragistics.Win.Misc.UltraButton()
        Me.CancelButton = New Infragistics.Win.Misc.UltraButton()
        Me.BarcodeFontDialog = New System.Windows.Forms.FontDialog()
        Me.lblScaleFactor = New Infragistics.Win.Misc.UltraLabel()
        Me.nudScaleFactor = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.ImageModeGroupBox = New Infragistics.Win.Misc.UltraGroupBox()
        Me.TemplateValuesDropDown = New Infragistics.Win.Misc.UltraDropDownButton()
        Me.StaticTemplateOptionSet = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.DesignerLocationProperties1 = New GalnoRel.DesignerLocationProperties()
        Me.BarcodeProperties_Fill_Panel = New Infragistics.Win.Misc.UltraPanel()
        Me._BarcodeProperties_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.UltraToolbarsManager1 = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._BarcodeProperties_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._BarcodeProperties_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._BarcodeProperties_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        CType(Me.PropertiesGroupBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PropertiesGroupBox.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.txtBarcodeWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudScaleFactor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.neBarHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboRotate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboBarcodeType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTextFont, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.ShowBorderCheckBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ShowTextCheckBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChecksumCheckBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBarcodeText, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBarcodeCustomText, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBarcodeDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PreviewGroupBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageModeGroupBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ImageModeGroupBox.SuspendLayout()
        CType(Me.StaticTemplateOptionSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        Me.BarcodeProperties_Fill_Panel.ClientArea.SuspendLayout()
        Me.BarcodeProperties_Fill_Panel.SuspendLayout()
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BarcodeTypeLabel
        '
        Me.BarcodeTypeLabel.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Appearance1.TextHAlignAsString = "Left"
        Appearance1.TextVAlignAsString = "Middle"
        Me.BarcodeTypeLabel.Appearance = Appearance1
        Me.BarcodeTypeLabel.Location = New System.Drawing.Point(3, 3)
        Me.BarcodeTypeLabel.Name = "BarcodeTypeLabel"
        Me.BarcodeTypeLabel.Size = New System.Drawing.Size(99, 20)
        Me.BarcodeTypeLabel.TabIndex = 4
        Me.BarcodeTypeLabel.Text = "Barcode Type:"
        '
        'TextFontLabel
        '
        Me.TextFontLabel.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Appearance2.TextHAlignAsString = "Left"
        Appearance2.TextVAlignAsString = "Middle"
        Me.TextFontLabel.Appearance = Appearance2
        Me.TextFontLabel.Location = New System.Drawing.Point(3, 29)
        Me.TextFontLabel.Name = "TextFontLabel"
        Me.TextFontLabel.Size = New System.Drawing.Size(99, 20)
        Me.TextFontLabel.TabIndex = 5
        Me.TextFontLabel.Text = "Text Font:"
        '
        'RotateLabel
        '
        Me.RotateLabel.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Appearance3.TextHAlignAsString = "Left"
        Appearance3.TextVAlignAsString = "Middle"
        Me.RotateLabel.Appearance = Appearance3
        Me.RotateLabel.Location = New System.Drawing.Point(3, 55)
        Me.RotateLabel.Name = "RotateLabel"
        Me.RotateLabel.Size = New System.Drawing.Size(99, 22)
        Me.RotateLabel.TabIndex = 6
        Me.RotateLabel.Text = "Rotate:"
        '
        'PropertiesGroupBox
        '
        Me.PropertiesGroupBox.Controls.Add(Me.TableLayoutPanel2)
        Me.PropertiesGroupBox.Controls.Add(Me.TableLayoutPanel1)
        Me.PropertiesGroupBox.Location = New System.Drawing.Point(8, 8)
        Me.PropertiesGroupBox.Name = "PropertiesGroupBox"
        Me.PropertiesGroupBox.Size = New System.Drawing.Size(448, 184)
        Me.PropertiesGroupBox.TabIndex = 0
        Me.PropertiesGroupBox.Text = "BARCODE PROPERTIES"
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 4
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 29.5129!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 43.61111!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 26.94444!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 85.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.BarcodeTypeLabel, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.txtBarcodeWidth, 3, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.TextFontLabel, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.HeightLabel, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.neBarHeight, 3, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lblScaleFactor, 2, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.nudScaleFactor, 3, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.RotateLabel, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.cboRotate, 1, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.BarWidthLabel, 2, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.cboBarcodeType, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.cboTextFont, 1, 1)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 16)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 3
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(442, 80)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'txtBarcodeWidth
        '
        Me.txtBarcodeWidth.Anchor = System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.txtBarcodeWidth.Location = New System.Drawing.Point(359, 29)
        Me.txtBarcodeWidth.Name = "txtBarcodeWidth"
        Me.txtBarcodeWidth.NullText = "Barcode Width"
        Appearance4.ForeColor = System.Drawing.Color.DarkGray
        Appearance4.TextHAlignAsString = "Center"
        Appearance4.TextVAlignAsString = "Middle"
        Me.txtBarcodeWidth.NullTextAppearance = Appearance4
        Me.txtBarcodeWidth.Size = New System.Drawing.Size(80, 21)
        Me.txtBarcodeWidth.TabIndex = 4
        Me.txtBarcodeWidth.Visible = False
        '
        'neBarHeight
        '
        Me.neBarHeight.AlwaysInEditMode = True
        Me.neBarHeight.Anchor = System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.neBarHeight.Location = New System.Drawing.Point(359, 3)
        Me.neBarHeight.MaxValue = 100
        Me.neBarHeight.MinValue = 1
        Me.neBarHeight.Name = "neBarHeight"
        Me.neBarHeight.PromptChar = " "c
        Me.neBarHeight.Size = New System.Drawing.Size(80, 21)
        Me.neBarHeight.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.neBarHeight.TabIndex = 3
        '
        'lblScaleFactor
        '
        Me.lblScaleFactor.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Appearance14.TextHAlignAsString = "Right"
        Appearance14.TextVAlignAsString = "Middle"
        Me.lblScaleFactor.Appearance = Appearance14
        Me.lblScaleFactor.Name = "ScaleFactor"
        Me.lblScaleFactor.Text = "Scale Factor:"
        '
        'nudScaleFactor
        '
        Me.nudScaleFactor.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.nudScaleFactor.MinValue = 1
        Me.nudScaleFactor.MaxValue = 6
        Me.nudScaleFactor.Name = "ScaleFactor"
        Me.nudScaleFactor.Value = 1
        Me.nudScaleFactor.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        '
        'cboRotate
        '
        Me.cboRotate.Anchor = System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.cboRotate.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.cboRotate.Location = New System.Drawing.Point(108, 55)
        Me.cboRotate.Name = "cboRotate"
        Me.cboRotate.Size = New System.Drawing.Size(149, 21)
        Me.cboRotate.TabIndex = 2
        '
        'BarWidthLabel
        '
        Me.BarWidthLabel.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Appearance5.TextHAlignAsString = "Right"
        Appearance5.TextVAlignAsString = "Middle"
        Me.BarWidthLabel.Appearance = Appearance5
        Me.BarWidthLabel.Location = New System.Drawing.Point(263, 29)
        Me.BarWidthLabel.Name = "BarWidthLabel"
        Me.BarWidthLabel.Size = New System.Drawing.Size(90, 20)
        Me.BarWidthLabel.TabIndex = 14
        Me.BarWidthLabel.Text = "Bar Width:"
        Me.BarWidthLabel.Visible = False
        '
        'cboBarcodeType
        '
        Me.cboBarcodeType.Anchor = System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.cboBarcodeType.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.cboBarcodeType.Location = New System.Drawing.Point(108, 3)
        Me.cboBarcodeType.Name = "cboBarcodeType"
        Me.cboBarcodeType.Nullable = False
        Me.cboBarcodeType.Size = New System.Drawing.Size(149, 21)
        Me.cboBarcodeType.TabIndex = 0
        '
        'HeightLabel
        '
        Me.HeightLabel.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Appearance6.TextHAlignAsString = "Right"
        Appearance6.TextVAlignAsString = "Middle"
        Me.HeightLabel.Appearance = Appearance6
        Me.HeightLabel.Location = New System.Drawing.Point(263, 3)
        Me.HeightLabel.Name = "HeightLabel"
        Me.HeightLabel.Size = New System.Drawing.Size(90, 20)
        Me.HeightLabel.TabIndex = 12
        Me.HeightLabel.Text = "Bar Height:"
        '
        'cboTextFont
        '
        Me.cboTextFont.Anchor = System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.cboTextFont.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        UltraGridBand1.ColHeadersVisible = False
        Me.cboTextFont.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.cboTextFont.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.None
        Me.cboTextFont.DisplayLayout.Override.BorderStyleHeader = Infragistics.Win.UIElementBorderStyle.None
        Me.cboTextFont.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.None
        Appearance7.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cboTextFont.DisplayLayout.Override.RowAlternateAppearance = Appearance7
        Me.cboTextFont.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Me.cboTextFont.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
        Me.cboTextFont.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.cboTextFont.Location = New System.Drawing.Point(108, 29)
        Me.cboTextFont.MaxDropDownItems = 1
        Me.cboTextFont.MinDropDownItems = 0
        Me.cboTextFont.Name = "cboTextFont"
        Me.cboTextFont.Size = New System.Drawing.Size(149, 22)
        Me.cboTextFont.TabIndex = 1
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 37.55656!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 22.39819!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 40.27149!))
        Me.TableLayoutPanel1.Controls.Add(Me.ShowBorderCheckBox, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.ShowTextCheckBox, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.ChecksumCheckBox, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.CustomTextLabel, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.DescriptionLabel, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.txtBarcodeText, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtBarcodeCustomText, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.BarcodeLabel, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtBarcodeDescription, 2, 2)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 99)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(442, 82)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'ShowBorderCheckBox
        '
        Me.ShowBorderCheckBox.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.ShowBorderCheckBox.Location = New System.Drawing.Point(3, 3)
        Me.ShowBorderCheckBox.Name = "ShowBorderCheckBox"
        Me.ShowBorderCheckBox.Size = New System.Drawing.Size(159, 21)
        Me.ShowBorderCheckBox.TabIndex = 5
        Me.ShowBorderCheckBox.Text = "Show Border"
        Me.ShowBorderCheckBox.Visible = False
        '
        'ShowTextCheckBox
        '
        Me.ShowTextCheckBox.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.ShowTextCheckBox.Location = New System.Drawing.Point(3, 30)
        Me.ShowTextCheckBox.Name = "ShowTextCheckBox"
        Me.ShowTextCheckBox.Size = New System.Drawing.Size(159, 21)
        Me.ShowTextCheckBox.TabIndex = 6
        Me.ShowTextCheckBox.Text = "Show Text"
        '
        'ChecksumCheckBox
        '
        Me.ChecksumCheckBox.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.ChecksumCheckBox.Location = New System.Drawing.Point(3, 57)
        Me.ChecksumCheckBox.Name = "ChecksumCheckBox"
        Me.ChecksumCheckBox.Size = New System.Drawing.Size(159, 22)
        Me.ChecksumCheckBox.TabIndex = 7
        Me.ChecksumCheckBox.Text = "Checksum Digit"
        '
        'CustomTextLabel
        '
        Me.CustomTextLabel.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Appearance8.TextHAlignAsString = "Right"
        Appearance8.TextVAlignAsString = "Middle"
        Me.CustomTextLabel.Appearance = Appearance8
        Me.CustomTextLabel.Location = New System.Drawing.Point(168, 30)
        Me.CustomTextLabel.Name = "CustomTextLabel"
        Me.CustomTextLabel.Size = New System.Drawing.Size(92, 21)
        Me.CustomTextLabel.TabIndex = 11
        Me.CustomTextLabel.Text = "Custom Text:"
        '
        'DescriptionLabel
        '
        Me.DescriptionLabel.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Appearance9.TextHAlignAsString = "Right"
        Appearance9.TextVAlignAsString = "Middle"
        Me.DescriptionLabel.Appearance = Appearance9
        Me.DescriptionLabel.Location = New System.Drawing.Point(168, 57)
        Me.DescriptionLabel.Name = "DescriptionLabel"
        Me.DescriptionLabel.Size = New System.Drawing.Size(92, 22)
        Me.DescriptionLabel.TabIndex = 39
        Me.DescriptionLabel.Text = "Description:"
        '
        'txtBarcodeText
        '
        Me.txtBarcodeText.Anchor = System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.txtBarcodeText.Location = New System.Drawing.Point(266, 3)
        Me.txtBarcodeText.Name = "txtBarcodeText"
        Me.txtBarcodeText.NullText = "Barcode Text"
        Appearance10.ForeColor = System.Drawing.Color.DarkGray
        Appearance10.TextHAlignAsString = "Center"
        Appearance10.TextVAlignAsString = "Middle"
        Me.txtBarcodeText.NullTextAppearance = Appearance10
        Me.txtBarcodeText.Size = New System.Drawing.Size(173, 21)
        Me.txtBarcodeText.TabIndex = 8
        '
        'txtBarcodeCustomText
        '
        Me.txtBarcodeCustomText.Anchor = System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.txtBarcodeCustomText.Location = New System.Drawing.Point(266, 30)
        Me.txtBarcodeCustomText.Name = "txtBarcodeCustomText"
        Me.txtBarcodeCustomText.NullText = "Custom Text"
        Appearance11.ForeColor = System.Drawing.Color.DarkGray
        Appearance11.TextHAlignAsString = "Center"
        Appearance11.TextVAlignAsString = "Middle"
        Me.txtBarcodeCustomText.NullTextAppearance = Appearance11
        Me.txtBarcodeCustomText.Size = New System.Drawing.Size(173, 21)
        Me.txtBarcodeCustomText.TabIndex = 9
        '
        'BarcodeLabel
        '
        Me.BarcodeLabel.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Appearance12.TextHAlignAsString = "Right"
        Appearance12.TextVAlignAsString = "Middle"
        Me.BarcodeLabel.Appearance = Appearance12
        Me.BarcodeLabel.Location = New System.Drawing.Point(168, 3)
        Me.BarcodeLabel.Name = "BarcodeLabel"
        Me.BarcodeLabel.Size = New System.Drawing.Size(92, 21)
        Me.BarcodeLabel.TabIndex = 10
        Me.BarcodeLabel.Text = "Barcode:"
        '
        'txtBarcodeDescription
        '
        Me.txtBarcodeDescription.Anchor = System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.txtBarcodeDescription.Location = New System.Drawing.Point(266, 57)
        Me.txtBarcodeDescription.Name = "txtBarcodeDescription"
        Me.txtBarcodeDescription.NullText = "Description of Barcode"
        Appearance13.ForeColor = System.Drawing.Color.DarkGray
        Appearance13.TextHAlignAsString = "Center"
        Appearance13.TextVAlignAsString = "Middle"
        Me.txtBarcodeDescription.NullTextAppearance = Appearance13
        Me.txtBarcodeDescription.Size = New System.Drawing.Size(173, 21)
        Me.txtBarcodeDescription.TabIndex = 10
        '
        'PreviewGroupBox
        '
        Me.PreviewGroupBox.Location = New System.Drawing.Point(8, 196)
        Me.PreviewGroupBox.Name = "PreviewGroupBox"
        Me.PreviewGroupBox.Size = New System.Drawing.Size(677, 208)
        Me.PreviewGroupBox.TabIndex = 2
        Me.PreviewGroupBox.Text = "PREVIEW"
        '
        'InsertButton
        '
        Me.InsertButton.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right
        Me.InsertButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.InsertButton.Location = New System.Drawing.Point(530, 408)
        Me.InsertButton.Name = "InsertButton"
        Me.InsertButton.Size = New System.Drawing.Size(75, 23)
        Me.InsertButton.TabIndex = 3
        Me.InsertButton.Text = "&OK"
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right
        Me.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton.Location = New System.Drawing.Point(610, 408)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.Size = New System.Drawing.Size(75, 23)
        Me.CancelButton.TabIndex = 4
        Me.CancelButton.Text = "&CANCEL"
        '
        'ImageModeGroupBox
        '
        Me.ImageModeGroupBox.Controls.Add(Me.TemplateValuesDropDown)
        Me.ImageModeGroupBox.Controls.Add(Me.StaticTemplateOptionSet)
        Me.ImageModeGroupBox.Location = New System.Drawing.Point(460, 8)
        Me.ImageModeGroupBox.Name = "ImageModeGroupBox"
        Me.ImageModeGroupBox.Size = New System.Drawing.Size(222, 96)
        Me.ImageModeGroupBox.TabIndex = 1
        Me.ImageModeGroupBox.Text = "IMAGE MODE"
        '
        'TemplateValuesDropDown
        '
        Me.TemplateValuesDropDown.Location = New System.Drawing.Point(24, 65)
        Me.TemplateValuesDropDown.Name = "TemplateValuesDropDown"
        Me.TemplateValuesDropDown.Size = New System.Drawing.Size(182, 28)
        Me.TemplateValuesDropDown.Style = Infragistics.Win.Misc.SplitButtonDisplayStyle.DropDownButtonOnly
        Me.TemplateValuesDropDown.TabIndex = 45
        Me.TemplateValuesDropDown.Text = "<unspecified>"
        '
        'StaticTemplateOptionSet
        '
        Me.StaticTemplateOptionSet.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        ValueListItem1.DataValue = "Default Item"
        ValueListItem1.DisplayText = "Static"
        ValueListItem2.DataValue = "ValueListItem1"
        ValueListItem2.DisplayText = "Template"
        Me.StaticTemplateOptionSet.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.StaticTemplateOptionSet.ItemSpacingVertical = 8
        Me.StaticTemplateOptionSet.Location = New System.Drawing.Point(8, 24)
        Me.StaticTemplateOptionSet.Name = "StaticTemplateOptionSet"
        Me.StaticTemplateOptionSet.Size = New System.Drawing.Size(166, 40)
        Me.StaticTemplateOptionSet.TabIndex = 43
        Me.StaticTemplateOptionSet.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.Controls.Add(Me.DesignerLocationProperties1)
        Me.UltraGroupBox1.Location = New System.Drawing.Point(462, 112)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(223, 78)
        Me.UltraGroupBox1.TabIndex = 2
        Me.UltraGroupBox1.Text = "LOCATION"
        '
        'DesignerLocationProperties1
        '
        Me.DesignerLocationProperties1.DesignerLocation = New System.Drawing.Point(0, 0)
        Me.DesignerLocationProperties1.DesignerSize = New System.Drawing.Size(0, 0)
        Me.DesignerLocationProperties1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DesignerLocationProperties1.Location = New System.Drawing.Point(3, 16)
        Me.DesignerLocationProperties1.Name = "DesignerLocationProperties1"
        Me.DesignerLocationProperties1.Size = New System.Drawing.Size(217, 59)
        Me.DesignerLocationProperties1.TabIndex = 0
        '
        'BarcodeProperties_Fill_Panel
        '
        '
        'BarcodeProperties_Fill_Panel.ClientArea
        '
        Me.BarcodeProperties_Fill_Panel.ClientArea.Controls.Add(Me.UltraGroupBox1)
        Me.BarcodeProperties_Fill_Panel.ClientArea.Controls.Add(Me.ImageModeGroupBox)
        Me.BarcodeProperties_Fill_Panel.ClientArea.Controls.Add(Me.PreviewGroupBox)
        Me.BarcodeProperties_Fill_Panel.ClientArea.Controls.Add(Me.PropertiesGroupBox)
        Me.BarcodeProperties_Fill_Panel.ClientArea.Controls.Add(Me.CancelButton)
        Me.BarcodeProperties_Fill_Panel.ClientArea.Controls.Add(Me.InsertButton)
        Me.BarcodeProperties_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.BarcodeProperties_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BarcodeProperties_Fill_Panel.Location = New System.Drawing.Point(0, 0)
        Me.BarcodeProperties_Fill_Panel.Name = "BarcodeProperties_Fill_Panel"
        Me.BarcodeProperties_Fill_Panel.Size = New System.Drawing.Size(692, 435)
        Me.BarcodeProperties_Fill_Panel.TabIndex = 0
        '
        '_BarcodeProperties_Toolbars_Dock_Area_Left
        '
        Me._BarcodeProperties_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._BarcodeProperties_Toolbars_Dock_Area_Left.BackColor = System.Drawing.SystemColors.Control
        Me._BarcodeProperties_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._BarcodeProperties_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._BarcodeProperties_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 0)
        Me._BarcodeProperties_Toolbars_Dock_Area_Left.Name = "_BarcodeProperties_Toolbars_Dock_Area_Left"
        Me._BarcodeProperties_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 435)
        Me._BarcodeProperties_Toolbars_Dock_Area_Left.ToolbarsManager = Me.UltraToolbarsManager1
        '
        'UltraToolbarsManager1
        '
        Me.UltraToolbarsManager1.DesignerFlags = 1
        Me.UltraToolbarsManager1.DockWithinContainer = Me
        Me.UltraToolbarsManager1.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        '
        '_BarcodeProperties_Toolbars_Dock_Area_Right
        '
        Me._BarcodeProperties_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._BarcodeProperties_Toolbars_Dock_Area_Right.BackColor = System.Drawing.SystemColors.Control
        Me._BarcodeProperties_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._BarcodeProperties_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._BarcodeProperties_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(692, 0)
        Me._BarcodeProperties_Toolbars_Dock_Area_Right.Name = "_BarcodeProperties_Toolbars_Dock_Area_Right"
        Me._BarcodeProperties_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 435)
        Me._BarcodeProperties_Toolbars_Dock_Area_Right.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_BarcodeProperties_Toolbars_Dock_Area_Top
        '
        Me._BarcodeProperties_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._BarcodeProperties_Toolbars_Dock_Area_Top.BackColor = System.Drawing.SystemColors.Control
        Me._BarcodeProperties_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._BarcodeProperties_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._BarcodeProperties_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._BarcodeProperties_Toolbars_Dock_Area_Top.Name = "_BarcodeProperties_Toolbars_Dock_Area_Top"
        Me._BarcodeProperties_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(692, 0)
        Me._BarcodeProperties_Toolbars_Dock_Area_Top.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_BarcodeProperties_Toolbars_Dock_Area_Bottom
        '
        Me._BarcodeProperties_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._BarcodeProperties_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.SystemColors.Control
        Me._BarcodeProperties_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._BarcodeProperties_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._BarcodeProperties_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 435)
        Me._BarcodeProperties_Toolbars_Dock_Area_Bottom.Name = "_BarcodeProperties_Toolbars_Dock_Area_Bottom"
        Me._BarcodeProperties_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(692, 0)
        Me._BarcodeProperties_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.UltraToolbarsManager1
        '
        'BarcodeProperties
        '
        Me.AcceptButton = Me.InsertButton
        MyBase.CancelButton = Me.CancelButton
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(692, 435)
        Me.Controls.Add(Me.BarcodeProperties_Fill_Panel)
        Me.Controls.Add(Me._BarcodeProperties_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._BarcodeProperties_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._BarcodeProperties_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._BarcodeProperties_Toolbars_Dock_Area_Top)
        Me.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BarcodeProperties"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Barcode Properties"
        CType(Me.PropertiesGroupBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PropertiesGroupBox.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        CType(Me.txtBarcodeWidth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.neBarHeight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudScaleFactor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboRotate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboBarcodeType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTextFont, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.ShowBorderCheckBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ShowTextCheckBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChecksumCheckBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBarcodeText, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBarcodeCustomText, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBarcodeDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PreviewGroupBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageModeGroupBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ImageModeGroupBox.ResumeLayout(False)
        CType(Me.StaticTemplateOptionSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.BarcodeProperties_Fill_Panel.ClientArea.ResumeLayout(False)
        Me.BarcodeProperties_Fill_Panel.ResumeLayout(False)
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BarcodeTypeLabel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents TextFontLabel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents PropertiesGroupBox As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents ShowTextCheckBox As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents BarcodeLabel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents CustomTextLabel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents HeightLabel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtBarcodeText As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents PreviewGroupBox As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents InsertButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents CancelButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ImageModeGroupBox As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents DescriptionLabel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtBarcodeWidth As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents cboTextFont As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents RotateLabel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents ShowBorderCheckBox As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents ChecksumCheckBox As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents BarWidthLabel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtBarcodeCustomText As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtBarcodeDescription As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents StaticTemplateOptionSet As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents BarcodeFontDialog As System.Windows.Forms.FontDialog
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents DesignerLocationProperties1 As GalnoRel.DesignerLocationProperties
    Friend WithEvents cboRotate As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lblScaleFactor As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents nudScaleFactor As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents cboBarcodeType As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents TemplateValuesDropDown As Infragistics.Win.Misc.UltraDropDownButton
    Friend WithEvents UltraToolbarsManager1 As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents BarcodeProperties_Fill_Panel As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents _BarcodeProperties_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _BarcodeProperties_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _BarcodeProperties_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _BarcodeProperties_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents neBarHeight As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents TableLayoutPanel1 As Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As Windows.Forms.TableLayoutPanel
End Class
