<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SearchOptionsControl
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.gbSearchOptions = New Infragistics.Win.Misc.UltraGroupBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.neMaxNumberRecords = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.lblNumberOfRecords = New Infragistics.Win.Misc.UltraLabel()
        Me.lblSearchType = New Infragistics.Win.Misc.UltraLabel()
        Me.cboAssetSearchType = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.gbSavedSearches = New Infragistics.Win.Misc.UltraGroupBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnSelectSavedSearch = New Infragistics.Win.Misc.UltraDropDownButton()
        Me.btnSaveSearch = New Infragistics.Win.Misc.UltraButton()
        Me.btnClearSearch = New Infragistics.Win.Misc.UltraButton()
        Me.btnSearch = New Infragistics.Win.Misc.UltraButton()
        Me.SearchOptionsControl_Fill_Panel = New Infragistics.Win.Misc.UltraPanel()
        Me.installBarcodeFontLink = New Infragistics.Win.FormattedLinkLabel.UltraFormattedLinkLabel()
        Me._SearchOptionsControl_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.UltraToolbarsManager1 = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._SearchOptionsControl_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._SearchOptionsControl_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._SearchOptionsControl_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        CType(Me.gbSearchOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbSearchOptions.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.neMaxNumberRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboAssetSearchType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbSavedSearches, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbSavedSearches.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SearchOptionsControl_Fill_Panel.ClientArea.SuspendLayout()
        Me.SearchOptionsControl_Fill_Panel.SuspendLayout()
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gbSearchOptions
        '
        Me.gbSearchOptions.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.gbSearchOptions.Controls.Add(Me.TableLayoutPanel2)
        Me.gbSearchOptions.Location = New System.Drawing.Point(258, 17)
        Me.gbSearchOptions.Name = "UltraGroupBox2"
        Me.gbSearchOptions.Size = New System.Drawing.Size(203, 106)
        Me.gbSearchOptions.TabIndex = 12
        Me.gbSearchOptions.Text = "SEARCH OPTIONS"
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.neMaxNumberRecords, 1, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.lblNumberOfRecords, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.lblSearchType, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.cboAssetSearchType, 0, 1)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 16)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 3
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(197, 87)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'neMaxNumberRecords
        '
        Me.neMaxNumberRecords.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.neMaxNumberRecords.Location = New System.Drawing.Point(101, 62)
        Me.neMaxNumberRecords.MaxValue = 100000
        Me.neMaxNumberRecords.MinValue = 0
        Me.neMaxNumberRecords.Name = "neMaxNumberRecords"
        Me.neMaxNumberRecords.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.neMaxNumberRecords.Size = New System.Drawing.Size(93, 21)
        Me.neMaxNumberRecords.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.neMaxNumberRecords.TabIndex = 7
        '
        'lblNumberOfRecords
        '
        Me.lblNumberOfRecords.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.TextHAlignAsString = "Right"
        Appearance1.TextVAlignAsString = "Middle"
        Me.lblNumberOfRecords.Appearance = Appearance1
        Me.lblNumberOfRecords.Location = New System.Drawing.Point(3, 61)
        Me.lblNumberOfRecords.Name = "UltraLabel1"
        Me.lblNumberOfRecords.Size = New System.Drawing.Size(92, 23)
        Me.lblNumberOfRecords.TabIndex = 8
        Me.lblNumberOfRecords.Text = "# of Records:"
        '
        'lblSearchType
        '
        Me.lblSearchType.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance2.TextVAlignAsString = "Middle"
        Me.lblSearchType.Appearance = Appearance2
        Me.TableLayoutPanel2.SetColumnSpan(Me.lblSearchType, 2)
        Me.lblSearchType.Location = New System.Drawing.Point(3, 3)
        Me.lblSearchType.Name = "UltraLabel2"
        Me.lblSearchType.Size = New System.Drawing.Size(191, 23)
        Me.lblSearchType.TabIndex = 9
        Me.lblSearchType.Text = "Search Type:"
        '
        'cboAssetSearchType
        '
        Me.cboAssetSearchType.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.SetColumnSpan(Me.cboAssetSearchType, 2)
        Me.cboAssetSearchType.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.cboAssetSearchType.Location = New System.Drawing.Point(3, 33)
        Me.cboAssetSearchType.Name = "cboAssetSearchType"
        Me.cboAssetSearchType.Size = New System.Drawing.Size(191, 21)
        Me.cboAssetSearchType.TabIndex = 10
        '
        'gbSavedSearches
        '
        Me.gbSavedSearches.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.gbSavedSearches.Controls.Add(Me.TableLayoutPanel1)
        Me.gbSavedSearches.Location = New System.Drawing.Point(1, 17)
        Me.gbSavedSearches.Name = "UltraGroupBox1"
        Me.gbSavedSearches.Size = New System.Drawing.Size(254, 70)
        Me.gbSavedSearches.TabIndex = 11
        Me.gbSavedSearches.Text = "SAVED SEARCHES"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.btnSelectSavedSearch, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnSaveSearch, 1, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 16)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(248, 50)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'btnSelectSavedSearch
        '
        Me.btnSelectSavedSearch.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance3.ImageHAlign = Infragistics.Win.HAlign.Left
        Appearance3.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.btnSelectSavedSearch.Appearance = Appearance3
        Me.btnSelectSavedSearch.ImageSize = New System.Drawing.Size(24, 24)
        Me.btnSelectSavedSearch.Location = New System.Drawing.Point(3, 3)
        Me.btnSelectSavedSearch.Name = "btnSelectSavedSearch"
        Me.btnSelectSavedSearch.Size = New System.Drawing.Size(192, 35)
        Me.btnSelectSavedSearch.Style = Infragistics.Win.Misc.SplitButtonDisplayStyle.DropDownButtonOnly
        Me.btnSelectSavedSearch.TabIndex = 0
        Me.btnSelectSavedSearch.Text = "Load Saved Search"
        '
        'btnSaveSearch
        '
        Me.btnSaveSearch.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance4.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance4.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.btnSaveSearch.Appearance = Appearance4
        Me.btnSaveSearch.ImageSize = New System.Drawing.Size(24, 24)
        Me.btnSaveSearch.Location = New System.Drawing.Point(201, 3)
        Me.btnSaveSearch.Name = "btnSaveSearch"
        Me.btnSaveSearch.Size = New System.Drawing.Size(44, 35)
        Me.btnSaveSearch.TabIndex = 1
        '
        'btnClearSearch
        '
        Me.btnClearSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClearSearch.Location = New System.Drawing.Point(580, 96)
        Me.btnClearSearch.Name = "btnClearSearch"
        Me.btnClearSearch.Size = New System.Drawing.Size(75, 24)
        Me.btnClearSearch.TabIndex = 10
        Me.btnClearSearch.Text = "CLEAR"
        '
        'btnSearch
        '
        Me.btnSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSearch.ImageSize = New System.Drawing.Size(16, 16)
        Me.btnSearch.Location = New System.Drawing.Point(692, 88)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(120, 32)
        Me.btnSearch.TabIndex = 9
        Me.btnSearch.Text = "SEARCH"
        '
        'SearchOptionsControl_Fill_Panel
        '
        '
        'SearchOptionsControl_Fill_Panel.ClientArea
        '
        Me.SearchOptionsControl_Fill_Panel.ClientArea.Controls.Add(Me.installBarcodeFontLink)
        Me.SearchOptionsControl_Fill_Panel.ClientArea.Controls.Add(Me.gbSearchOptions)
        Me.SearchOptionsControl_Fill_Panel.ClientArea.Controls.Add(Me.gbSavedSearches)
        Me.SearchOptionsControl_Fill_Panel.ClientArea.Controls.Add(Me.btnClearSearch)
        Me.SearchOptionsControl_Fill_Panel.ClientArea.Controls.Add(Me.btnSearch)
        Me.SearchOptionsControl_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.SearchOptionsControl_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SearchOptionsControl_Fill_Panel.Location = New System.Drawing.Point(0, 0)
        Me.SearchOptionsControl_Fill_Panel.Name = "SearchOptionsControl_Fill_Panel"
        Me.SearchOptionsControl_Fill_Panel.Size = New System.Drawing.Size(817, 126)
        Me.SearchOptionsControl_Fill_Panel.TabIndex = 0
        '
        'installBarcodeFontLink
        '
        Me.installBarcodeFontLink.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Appearance6.FontData.BoldAsString = "False"
        Appearance6.FontData.ItalicAsString = "False"
        Appearance6.FontData.Name = "Microsoft Sans Serif"
        Appearance6.FontData.SizeInPoints = 8.25!
        Appearance6.FontData.StrikeoutAsString = "False"
        Appearance6.FontData.UnderlineAsString = "False"
        Appearance6.TextVAlignAsString = "Middle"
        Me.installBarcodeFontLink.Appearance = Appearance6
        Me.installBarcodeFontLink.Location = New System.Drawing.Point(4, 98)
        Me.installBarcodeFontLink.Name = "installBarcodeFontLink"
        Me.installBarcodeFontLink.Size = New System.Drawing.Size(248, 23)
        Me.installBarcodeFontLink.TabIndex = 13
        Me.installBarcodeFontLink.TabStop = True
        Me.installBarcodeFontLink.Value = "<a title=""Click here to install the barcode font on your system."" href="""">Install " &
    "Barcode Font</a>"
        '
        '_SearchOptionsControl_Toolbars_Dock_Area_Left
        '
        Me._SearchOptionsControl_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._SearchOptionsControl_Toolbars_Dock_Area_Left.BackColor = System.Drawing.SystemColors.Control
        Me._SearchOptionsControl_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._SearchOptionsControl_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._SearchOptionsControl_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 0)
        Me._SearchOptionsControl_Toolbars_Dock_Area_Left.Name = "_SearchOptionsControl_Toolbars_Dock_Area_Left"
        Me._SearchOptionsControl_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 126)
        Me._SearchOptionsControl_Toolbars_Dock_Area_Left.ToolbarsManager = Me.UltraToolbarsManager1
        '
        'UltraToolbarsManager1
        '
        Me.UltraToolbarsManager1.DesignerFlags = 1
        Me.UltraToolbarsManager1.DockWithinContainer = Me
        '
        '_SearchOptionsControl_Toolbars_Dock_Area_Right
        '
        Me._SearchOptionsControl_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._SearchOptionsControl_Toolbars_Dock_Area_Right.BackColor = System.Drawing.SystemColors.Control
        Me._SearchOptionsControl_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._SearchOptionsControl_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._SearchOptionsControl_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(817, 0)
        Me._SearchOptionsControl_Toolbars_Dock_Area_Right.Name = "_SearchOptionsControl_Toolbars_Dock_Area_Right"
        Me._SearchOptionsControl_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 126)
        Me._SearchOptionsControl_Toolbars_Dock_Area_Right.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_SearchOptionsControl_Toolbars_Dock_Area_Top
        '
        Me._SearchOptionsControl_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._SearchOptionsControl_Toolbars_Dock_Area_Top.BackColor = System.Drawing.SystemColors.Control
        Me._SearchOptionsControl_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._SearchOptionsControl_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._SearchOptionsControl_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._SearchOptionsControl_Toolbars_Dock_Area_Top.Name = "_SearchOptionsControl_Toolbars_Dock_Area_Top"
        Me._SearchOptionsControl_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(817, 0)
        Me._SearchOptionsControl_Toolbars_Dock_Area_Top.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_SearchOptionsControl_Toolbars_Dock_Area_Bottom
        '
        Me._SearchOptionsControl_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._SearchOptionsControl_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.SystemColors.Control
        Me._SearchOptionsControl_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._SearchOptionsControl_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._SearchOptionsControl_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 126)
        Me._SearchOptionsControl_Toolbars_Dock_Area_Bottom.Name = "_SearchOptionsControl_Toolbars_Dock_Area_Bottom"
        Me._SearchOptionsControl_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(817, 0)
        Me._SearchOptionsControl_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.UltraToolbarsManager1
        '
        'SearchOptionsControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SearchOptionsControl_Fill_Panel)
        Me.Controls.Add(Me._SearchOptionsControl_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._SearchOptionsControl_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._SearchOptionsControl_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._SearchOptionsControl_Toolbars_Dock_Area_Top)
        Me.Name = "SearchOptionsControl"
        Me.Size = New System.Drawing.Size(817, 126)
        CType(Me.gbSearchOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbSearchOptions.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        CType(Me.neMaxNumberRecords, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboAssetSearchType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbSavedSearches, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbSavedSearches.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.SearchOptionsControl_Fill_Panel.ClientArea.ResumeLayout(False)
        Me.SearchOptionsControl_Fill_Panel.ResumeLayout(False)
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbSearchOptions As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents neMaxNumberRecords As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblNumberOfRecords As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents gbSavedSearches As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnClearSearch As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnSearch As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnSelectSavedSearch As Infragistics.Win.Misc.UltraDropDownButton
    Friend WithEvents btnSaveSearch As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraToolbarsManager1 As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents SearchOptionsControl_Fill_Panel As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents _SearchOptionsControl_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _SearchOptionsControl_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _SearchOptionsControl_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _SearchOptionsControl_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents installBarcodeFontLink As Infragistics.Win.FormattedLinkLabel.UltraFormattedLinkLabel
    Friend WithEvents lblSearchType As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cboAssetSearchType As Infragistics.Win.UltraWinEditors.UltraComboEditor
End Class
