<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LabelOptions
    Inherits System.Windows.Forms.UserControl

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

    Friend WithEvents TemplateLabel As Infragistics.Win.Misc.UltraLabel

    Friend WithEvents PrinterLabel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents PostSortOptions As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cboLabelSort As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents NumCopiesLabel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents neCopiesSort As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents PopupControlContainer As Infragistics.Win.Misc.UltraPopupControlContainer
    Friend WithEvents DetectLabelPrinterButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents RecipientOptions As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cboLabelRecipient As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents PostReceiveOptions As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cboLabelRecUpd As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblRecUpdLabelToUse As Infragistics.Win.Misc.UltraLabel
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim EditorButton1 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("Clear")
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim EditorButton12 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("Clear")
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim EditorButton9 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("Select")
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim EditorButton2 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("Clear")
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim EditorButton8 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("Clear")
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim EditorButton4 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("Select")
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim EditorButton3 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("Clear")
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim EditorButton11 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("Select")
        Dim EditorButton10 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("Clear")
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.TemplateLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.PrinterLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.NumCopiesLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.PostSortOptions = New Infragistics.Win.Misc.UltraGroupBox()
        Me.layoutSortLabelOptions = New System.Windows.Forms.TableLayoutPanel()
        Me.neCopiesSort = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.cboPrinterSort = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.DetectLabelPrinterButton = New Infragistics.Win.Misc.UltraButton()
        Me.cboLabelSort = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.PopupControlContainer = New Infragistics.Win.Misc.UltraPopupControlContainer(Me.components)
        Me.PostReceiveOptions = New Infragistics.Win.Misc.UltraGroupBox()
        Me.layoutRecUpdLabelOptions = New System.Windows.Forms.TableLayoutPanel()
        Me.lblRecUpdLabelToUse = New Infragistics.Win.Misc.UltraLabel()
        Me.lblRecUpdLabelCopies = New Infragistics.Win.Misc.UltraLabel()
        Me.cboPrinterRecUpd = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.neCopiesRecUpd = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.lblRecUpdPrinterToUse = New Infragistics.Win.Misc.UltraLabel()
        Me.btnDetectReceiveLabelPrinter = New Infragistics.Win.Misc.UltraButton()
        Me.cboLabelRecUpd = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.RecipientOptions = New Infragistics.Win.Misc.UltraGroupBox()
        Me.layoutRecipLabelOptions = New System.Windows.Forms.TableLayoutPanel()
        Me.lblRecipLabelsToUse = New Infragistics.Win.Misc.UltraLabel()
        Me.cboLabelRecipient = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.cboPrinterRecipient = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.btnDetectRecipientLabelPrinter = New Infragistics.Win.Misc.UltraButton()
        Me.lblRecipPrinterToUse = New Infragistics.Win.Misc.UltraLabel()
        CType(Me.PostSortOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PostSortOptions.SuspendLayout()
        Me.layoutSortLabelOptions.SuspendLayout()
        CType(Me.neCopiesSort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPrinterSort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboLabelSort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PostReceiveOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PostReceiveOptions.SuspendLayout()
        Me.layoutRecUpdLabelOptions.SuspendLayout()
        CType(Me.cboPrinterRecUpd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.neCopiesRecUpd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboLabelRecUpd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RecipientOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RecipientOptions.SuspendLayout()
        Me.layoutRecipLabelOptions.SuspendLayout()
        CType(Me.cboLabelRecipient, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPrinterRecipient, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TemplateLabel
        '
        Me.TemplateLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Appearance1.TextVAlignAsString = "Middle"
        Me.TemplateLabel.Appearance = Appearance1
        Me.TemplateLabel.BackColorInternal = System.Drawing.Color.Transparent
        Me.TemplateLabel.Location = New System.Drawing.Point(3, 3)
        Me.TemplateLabel.Name = "TemplateLabel"
        Me.TemplateLabel.Size = New System.Drawing.Size(99, 21)
        Me.TemplateLabel.TabIndex = 1
        Me.TemplateLabel.Text = "Label to Use:"
        '
        'PrinterLabel
        '
        Me.PrinterLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Appearance2.TextVAlignAsString = "Middle"
        Me.PrinterLabel.Appearance = Appearance2
        Me.PrinterLabel.BackColorInternal = System.Drawing.Color.Transparent
        Me.PrinterLabel.Location = New System.Drawing.Point(3, 30)
        Me.PrinterLabel.Name = "PrinterLabel"
        Me.PrinterLabel.Size = New System.Drawing.Size(99, 21)
        Me.PrinterLabel.TabIndex = 2
        Me.PrinterLabel.Text = "Printer to Use:"
        '
        'NumCopiesLabel
        '
        Me.NumCopiesLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Appearance42.TextVAlignAsString = "Middle"
        Me.NumCopiesLabel.Appearance = Appearance42
        Me.NumCopiesLabel.BackColorInternal = System.Drawing.Color.Transparent
        Me.NumCopiesLabel.Location = New System.Drawing.Point(3, 84)
        Me.NumCopiesLabel.Name = "NumCopiesLabel"
        Me.NumCopiesLabel.Size = New System.Drawing.Size(99, 24)
        Me.NumCopiesLabel.TabIndex = 3
        Me.NumCopiesLabel.Text = "# of Copies:"
        '
        'PostSortOptions
        '
        Me.PostSortOptions.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Near
        Me.PostSortOptions.Controls.Add(Me.layoutSortLabelOptions)
        Me.PostSortOptions.Location = New System.Drawing.Point(3, 3)
        Me.PostSortOptions.Name = "PostSortOptions"
        Me.PostSortOptions.Size = New System.Drawing.Size(296, 130)
        Me.PostSortOptions.TabIndex = 7
        Me.PostSortOptions.Text = "Post-Sort Option"
        '
        'layoutSortLabelOptions
        '
        Me.layoutSortLabelOptions.ColumnCount = 2
        Me.layoutSortLabelOptions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 36.55172!))
        Me.layoutSortLabelOptions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 63.44828!))
        Me.layoutSortLabelOptions.Controls.Add(Me.TemplateLabel, 0, 0)
        Me.layoutSortLabelOptions.Controls.Add(Me.neCopiesSort, 1, 3)
        Me.layoutSortLabelOptions.Controls.Add(Me.cboPrinterSort, 1, 1)
        Me.layoutSortLabelOptions.Controls.Add(Me.DetectLabelPrinterButton, 1, 2)
        Me.layoutSortLabelOptions.Controls.Add(Me.PrinterLabel, 0, 1)
        Me.layoutSortLabelOptions.Controls.Add(Me.cboLabelSort, 1, 0)
        Me.layoutSortLabelOptions.Controls.Add(Me.NumCopiesLabel, 0, 3)
        Me.layoutSortLabelOptions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.layoutSortLabelOptions.Location = New System.Drawing.Point(3, 16)
        Me.layoutSortLabelOptions.Name = "TableLayoutPanel1"
        Me.layoutSortLabelOptions.RowCount = 4
        Me.layoutSortLabelOptions.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.layoutSortLabelOptions.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.layoutSortLabelOptions.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.layoutSortLabelOptions.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.layoutSortLabelOptions.Size = New System.Drawing.Size(290, 111)
        Me.layoutSortLabelOptions.TabIndex = 10
        '
        'neCopiesSort
        '
        Me.neCopiesSort.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.neCopiesSort.Location = New System.Drawing.Point(108, 86)
        Me.neCopiesSort.MaxValue = 10
        Me.neCopiesSort.MinValue = 1
        Me.neCopiesSort.Name = "neCopiesSort"
        Me.neCopiesSort.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.neCopiesSort.Size = New System.Drawing.Size(100, 21)
        Me.neCopiesSort.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.neCopiesSort.TabIndex = 8
        '
        'cboPrinterSort
        '
        Me.cboPrinterSort.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance23.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance23.ImageVAlign = Infragistics.Win.VAlign.Middle
        EditorButton1.Appearance = Appearance23
        EditorButton1.Key = "Clear"
        Me.cboPrinterSort.ButtonsRight.Add(EditorButton1)
        Me.cboPrinterSort.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.cboPrinterSort.Location = New System.Drawing.Point(108, 30)
        Me.cboPrinterSort.Name = "cboPrinterSort"
        Me.cboPrinterSort.NullText = "<Select Default Printer>"
        Me.cboPrinterSort.Size = New System.Drawing.Size(179, 21)
        Me.cboPrinterSort.TabIndex = 9
        '
        'DetectLabelPrinterButton
        '
        Me.DetectLabelPrinterButton.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.DetectLabelPrinterButton.Location = New System.Drawing.Point(108, 57)
        Me.DetectLabelPrinterButton.Name = "DetectLabelPrinterButton"
        Me.DetectLabelPrinterButton.Size = New System.Drawing.Size(144, 21)
        Me.DetectLabelPrinterButton.TabIndex = 8
        Me.DetectLabelPrinterButton.Text = "DETECT LABEL PRINTER"
        '
        'cboLabelSort
        '
        Me.cboLabelSort.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance39.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance39.ImageVAlign = Infragistics.Win.VAlign.Middle
        EditorButton12.Appearance = Appearance39
        EditorButton12.Key = "Clear"
        EditorButton9.Key = "Select"
        EditorButton9.Text = "..."
        Me.cboLabelSort.ButtonsRight.Add(EditorButton12)
        Me.cboLabelSort.ButtonsRight.Add(EditorButton9)
        Me.cboLabelSort.Location = New System.Drawing.Point(108, 3)
        Me.cboLabelSort.Name = "cboLabelSort"
        Me.cboLabelSort.NullText = "<No Label Selected>"
        Me.cboLabelSort.ReadOnly = True
        Me.cboLabelSort.Size = New System.Drawing.Size(179, 21)
        Me.cboLabelSort.TabIndex = 5
        '
        'PostReceiveOptions
        '
        Me.PostReceiveOptions.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Near
        Me.PostReceiveOptions.Controls.Add(Me.layoutRecUpdLabelOptions)
        Me.PostReceiveOptions.Location = New System.Drawing.Point(3, 139)
        Me.PostReceiveOptions.Name = "PostReceiveOptions"
        Me.PostReceiveOptions.Size = New System.Drawing.Size(296, 136)
        Me.PostReceiveOptions.TabIndex = 9
        Me.PostReceiveOptions.Text = "Post-Receive Options"
        '
        'layoutRecUpdLabelOptions
        '
        Me.layoutRecUpdLabelOptions.ColumnCount = 2
        Me.layoutRecUpdLabelOptions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 38.62069!))
        Me.layoutRecUpdLabelOptions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 61.37931!))
        Me.layoutRecUpdLabelOptions.Controls.Add(Me.lblRecUpdLabelToUse, 0, 0)
        Me.layoutRecUpdLabelOptions.Controls.Add(Me.lblRecUpdLabelCopies, 0, 3)
        Me.layoutRecUpdLabelOptions.Controls.Add(Me.cboPrinterRecUpd, 1, 1)
        Me.layoutRecUpdLabelOptions.Controls.Add(Me.neCopiesRecUpd, 1, 3)
        Me.layoutRecUpdLabelOptions.Controls.Add(Me.lblRecUpdPrinterToUse, 0, 1)
        Me.layoutRecUpdLabelOptions.Controls.Add(Me.btnDetectReceiveLabelPrinter, 1, 2)
        Me.layoutRecUpdLabelOptions.Controls.Add(Me.cboLabelRecUpd, 1, 0)
        Me.layoutRecUpdLabelOptions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.layoutRecUpdLabelOptions.Location = New System.Drawing.Point(3, 16)
        Me.layoutRecUpdLabelOptions.Name = "TableLayoutPanel2"
        Me.layoutRecUpdLabelOptions.RowCount = 4
        Me.layoutRecUpdLabelOptions.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.layoutRecUpdLabelOptions.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.layoutRecUpdLabelOptions.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.layoutRecUpdLabelOptions.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.layoutRecUpdLabelOptions.Size = New System.Drawing.Size(290, 117)
        Me.layoutRecUpdLabelOptions.TabIndex = 17
        '
        'lblRecUpdLabelToUse
        '
        Me.lblRecUpdLabelToUse.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Appearance5.TextVAlignAsString = "Middle"
        Me.lblRecUpdLabelToUse.Appearance = Appearance5
        Me.lblRecUpdLabelToUse.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblRecUpdLabelToUse.Location = New System.Drawing.Point(3, 3)
        Me.lblRecUpdLabelToUse.Name = "UltraLabel1"
        Me.lblRecUpdLabelToUse.Size = New System.Drawing.Size(105, 23)
        Me.lblRecUpdLabelToUse.TabIndex = 1
        Me.lblRecUpdLabelToUse.Text = "Label to Use:"
        '
        'lblRecUpdLabelCopies
        '
        Me.lblRecUpdLabelCopies.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Appearance15.TextVAlignAsString = "Middle"
        Me.lblRecUpdLabelCopies.Appearance = Appearance15
        Me.lblRecUpdLabelCopies.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblRecUpdLabelCopies.Location = New System.Drawing.Point(3, 90)
        Me.lblRecUpdLabelCopies.Name = "UltraLabel5"
        Me.lblRecUpdLabelCopies.Size = New System.Drawing.Size(105, 24)
        Me.lblRecUpdLabelCopies.TabIndex = 12
        Me.lblRecUpdLabelCopies.Text = "# of Copies:"
        '
        'cboPrinterRecUpd
        '
        Me.cboPrinterRecUpd.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance40.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance40.ImageVAlign = Infragistics.Win.VAlign.Middle
        EditorButton2.Appearance = Appearance40
        EditorButton2.Key = "Clear"
        Me.cboPrinterRecUpd.ButtonsRight.Add(EditorButton2)
        Me.cboPrinterRecUpd.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.cboPrinterRecUpd.Location = New System.Drawing.Point(114, 33)
        Me.cboPrinterRecUpd.Name = "cboPrinterRecUpd"
        Me.cboPrinterRecUpd.NullText = "<Select Default Printer>"
        Me.cboPrinterRecUpd.Size = New System.Drawing.Size(173, 21)
        Me.cboPrinterRecUpd.TabIndex = 16
        '
        'neCopiesRecUpd
        '
        Me.neCopiesRecUpd.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.neCopiesRecUpd.Location = New System.Drawing.Point(114, 92)
        Me.neCopiesRecUpd.MaxValue = 10
        Me.neCopiesRecUpd.MinValue = 1
        Me.neCopiesRecUpd.Name = "neCopiesRecUpd"
        Me.neCopiesRecUpd.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.neCopiesRecUpd.Size = New System.Drawing.Size(100, 21)
        Me.neCopiesRecUpd.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.neCopiesRecUpd.TabIndex = 15
        '
        'lblRecUpdPrinterToUse
        '
        Me.lblRecUpdPrinterToUse.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Appearance44.TextVAlignAsString = "Middle"
        Me.lblRecUpdPrinterToUse.Appearance = Appearance44
        Me.lblRecUpdPrinterToUse.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblRecUpdPrinterToUse.Location = New System.Drawing.Point(3, 32)
        Me.lblRecUpdPrinterToUse.Name = "UltraLabel3"
        Me.lblRecUpdPrinterToUse.Size = New System.Drawing.Size(105, 23)
        Me.lblRecUpdPrinterToUse.TabIndex = 11
        Me.lblRecUpdPrinterToUse.Text = "Printer to Use:"
        '
        'btnDetectReceiveLabelPrinter
        '
        Me.btnDetectReceiveLabelPrinter.Location = New System.Drawing.Point(114, 61)
        Me.btnDetectReceiveLabelPrinter.Name = "btnDetectReceiveLabelPrinter"
        Me.btnDetectReceiveLabelPrinter.Size = New System.Drawing.Size(144, 21)
        Me.btnDetectReceiveLabelPrinter.TabIndex = 14
        Me.btnDetectReceiveLabelPrinter.Text = "DETECT LABEL PRINTER"
        '
        'cboLabelRecUpd
        '
        Me.cboLabelRecUpd.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance17.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance17.ImageVAlign = Infragistics.Win.VAlign.Middle
        EditorButton8.Appearance = Appearance17
        EditorButton8.Key = "Clear"
        EditorButton4.Key = "Select"
        EditorButton4.Text = "..."
        Me.cboLabelRecUpd.ButtonsRight.Add(EditorButton8)
        Me.cboLabelRecUpd.ButtonsRight.Add(EditorButton4)
        Me.cboLabelRecUpd.Location = New System.Drawing.Point(114, 4)
        Me.cboLabelRecUpd.Name = "cboLabelRecUpd"
        Me.cboLabelRecUpd.NullText = "<No Label Selected>"
        Me.cboLabelRecUpd.ReadOnly = True
        Me.cboLabelRecUpd.Size = New System.Drawing.Size(173, 21)
        Me.cboLabelRecUpd.TabIndex = 6
        '
        'RecipientOptions
        '
        Me.RecipientOptions.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Near
        Me.RecipientOptions.Controls.Add(Me.layoutRecipLabelOptions)
        Me.RecipientOptions.Location = New System.Drawing.Point(3, 281)
        Me.RecipientOptions.Name = "RecipientOptions"
        Me.RecipientOptions.Size = New System.Drawing.Size(296, 121)
        Me.RecipientOptions.TabIndex = 10
        Me.RecipientOptions.Text = "Recipient Label Options"
        '
        'layoutRecipLabelOptions
        '
        Me.layoutRecipLabelOptions.ColumnCount = 2
        Me.layoutRecipLabelOptions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 36.55172!))
        Me.layoutRecipLabelOptions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 63.44828!))
        Me.layoutRecipLabelOptions.Controls.Add(Me.lblRecipLabelsToUse, 0, 0)
        Me.layoutRecipLabelOptions.Controls.Add(Me.cboLabelRecipient, 1, 0)
        Me.layoutRecipLabelOptions.Controls.Add(Me.cboPrinterRecipient, 1, 1)
        Me.layoutRecipLabelOptions.Controls.Add(Me.btnDetectRecipientLabelPrinter, 1, 2)
        Me.layoutRecipLabelOptions.Controls.Add(Me.lblRecipPrinterToUse, 0, 1)
        Me.layoutRecipLabelOptions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.layoutRecipLabelOptions.Location = New System.Drawing.Point(3, 16)
        Me.layoutRecipLabelOptions.Name = "TableLayoutPanel3"
        Me.layoutRecipLabelOptions.RowCount = 3
        Me.layoutRecipLabelOptions.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.layoutRecipLabelOptions.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.layoutRecipLabelOptions.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.layoutRecipLabelOptions.Size = New System.Drawing.Size(290, 102)
        Me.layoutRecipLabelOptions.TabIndex = 11
        '
        'lblRecipLabelsToUse
        '
        Me.lblRecipLabelsToUse.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Appearance43.TextVAlignAsString = "Middle"
        Me.lblRecipLabelsToUse.Appearance = Appearance43
        Me.lblRecipLabelsToUse.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblRecipLabelsToUse.Location = New System.Drawing.Point(3, 3)
        Me.lblRecipLabelsToUse.Name = "UltraLabel2"
        Me.lblRecipLabelsToUse.Size = New System.Drawing.Size(99, 28)
        Me.lblRecipLabelsToUse.TabIndex = 1
        Me.lblRecipLabelsToUse.Text = "Label to Use:"
        '
        'cboLabelRecipient
        '
        Me.cboLabelRecipient.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance11.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance11.ImageVAlign = Infragistics.Win.VAlign.Middle
        EditorButton3.Appearance = Appearance11
        EditorButton3.Key = "Clear"
        EditorButton11.Key = "Select"
        EditorButton11.Text = "..."
        Me.cboLabelRecipient.ButtonsRight.Add(EditorButton3)
        Me.cboLabelRecipient.ButtonsRight.Add(EditorButton11)
        Me.cboLabelRecipient.Location = New System.Drawing.Point(108, 6)
        Me.cboLabelRecipient.Name = "cboLabelRecipient"
        Me.cboLabelRecipient.NullText = "<No Label Selected>"
        Me.cboLabelRecipient.ReadOnly = True
        Me.cboLabelRecipient.Size = New System.Drawing.Size(179, 21)
        Me.cboLabelRecipient.TabIndex = 6
        '
        'cboPrinterRecipient
        '
        Me.cboPrinterRecipient.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance6.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance6.ImageVAlign = Infragistics.Win.VAlign.Middle
        EditorButton10.Appearance = Appearance6
        EditorButton10.Key = "Clear"
        Me.cboPrinterRecipient.ButtonsRight.Add(EditorButton10)
        Me.cboPrinterRecipient.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.cboPrinterRecipient.Location = New System.Drawing.Point(108, 40)
        Me.cboPrinterRecipient.Name = "cboPrinterRecipient"
        Me.cboPrinterRecipient.NullText = "<Select Default Printer>"
        Me.cboPrinterRecipient.Size = New System.Drawing.Size(179, 21)
        Me.cboPrinterRecipient.TabIndex = 9
        '
        'btnDetectRecipientLabelPrinter
        '
        Me.btnDetectRecipientLabelPrinter.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btnDetectRecipientLabelPrinter.Location = New System.Drawing.Point(108, 74)
        Me.btnDetectRecipientLabelPrinter.Name = "btnDetectRecipientLabelPrinter"
        Me.btnDetectRecipientLabelPrinter.Size = New System.Drawing.Size(144, 21)
        Me.btnDetectRecipientLabelPrinter.TabIndex = 8
        Me.btnDetectRecipientLabelPrinter.Text = "DETECT LABEL PRINTER"
        '
        'lblRecipPrinterToUse
        '
        Me.lblRecipPrinterToUse.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Appearance7.TextVAlignAsString = "Middle"
        Me.lblRecipPrinterToUse.Appearance = Appearance7
        Me.lblRecipPrinterToUse.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblRecipPrinterToUse.Location = New System.Drawing.Point(3, 37)
        Me.lblRecipPrinterToUse.Name = "UltraLabel6"
        Me.lblRecipPrinterToUse.Size = New System.Drawing.Size(99, 28)
        Me.lblRecipPrinterToUse.TabIndex = 2
        Me.lblRecipPrinterToUse.Text = "Printer to Use:"
        '
        'LabelOptions
        '
        Me.AccessibleDescription = "Default"
        Me.AutoScroll = True
        Me.AutoSize = True
        Me.Controls.Add(Me.RecipientOptions)
        Me.Controls.Add(Me.PostReceiveOptions)
        Me.Controls.Add(Me.PostSortOptions)
        Me.Name = "LabelOptions"
        Me.Size = New System.Drawing.Size(312, 439)
        CType(Me.PostSortOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PostSortOptions.ResumeLayout(False)
        Me.layoutSortLabelOptions.ResumeLayout(False)
        Me.layoutSortLabelOptions.PerformLayout()
        CType(Me.neCopiesSort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPrinterSort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboLabelSort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PostReceiveOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PostReceiveOptions.ResumeLayout(False)
        Me.layoutRecUpdLabelOptions.ResumeLayout(False)
        Me.layoutRecUpdLabelOptions.PerformLayout()
        CType(Me.cboPrinterRecUpd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.neCopiesRecUpd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboLabelRecUpd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RecipientOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RecipientOptions.ResumeLayout(False)
        Me.layoutRecipLabelOptions.ResumeLayout(False)
        Me.layoutRecipLabelOptions.PerformLayout()
        CType(Me.cboLabelRecipient, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPrinterRecipient, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblRecUpdPrinterToUse As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblRecUpdLabelCopies As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents neCopiesRecUpd As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents btnDetectReceiveLabelPrinter As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cboPrinterSort As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cboPrinterRecUpd As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents layoutSortLabelOptions As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents layoutRecUpdLabelOptions As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents layoutRecipLabelOptions As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblRecipLabelsToUse As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cboPrinterRecipient As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents btnDetectRecipientLabelPrinter As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblRecipPrinterToUse As Infragistics.Win.Misc.UltraLabel

End Class
