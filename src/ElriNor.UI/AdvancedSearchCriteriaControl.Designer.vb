<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AdvancedSearchCriteriaControl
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
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AdvancedSearchCriteriaControl))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.fieldSelector = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.layoutClauseEditor = New System.Windows.Forms.TableLayoutPanel()
        Me.lblValue = New Infragistics.Win.Misc.UltraLabel()
        Me.lblOperator = New Infragistics.Win.Misc.UltraLabel()
        Me.lblCaption = New Infragistics.Win.FormattedLinkLabel.UltraFormattedLinkLabel()
        Me.lblParenthesesUnbalanced = New Infragistics.Win.Misc.UltraLabel()
        Me.comparisonTypeSelector = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.lblField = New Infragistics.Win.Misc.UltraLabel()
        Me.btnAddClause = New Infragistics.Win.Misc.UltraDropDownButton()
        Me.searchClausesGrid = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.UltraToolbarsManager1 = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._AdvancedSearchCriteriaControl_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._AdvancedSearchCriteriaControl_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._AdvancedSearchCriteriaControl_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._AdvancedSearchCriteriaControl_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        CType(Me.fieldSelector, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.layoutClauseEditor.SuspendLayout()
        CType(Me.comparisonTypeSelector, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.searchClausesGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'fieldSelector
        '
        Me.fieldSelector.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fieldSelector.Location = New System.Drawing.Point(3, 61)
        Me.fieldSelector.Name = "fieldSelector"
        Me.fieldSelector.Size = New System.Drawing.Size(291, 22)
        Me.fieldSelector.TabIndex = 0
        '
        'layoutClauseEditor
        '
        Me.layoutClauseEditor.ColumnCount = 3
        Me.layoutClauseEditor.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 35.0!))
        Me.layoutClauseEditor.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.layoutClauseEditor.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 45.0!))
        Me.layoutClauseEditor.Controls.Add(Me.lblValue, 2, 1)
        Me.layoutClauseEditor.Controls.Add(Me.lblOperator, 1, 1)
        Me.layoutClauseEditor.Controls.Add(Me.lblCaption, 0, 0)
        Me.layoutClauseEditor.Controls.Add(Me.lblParenthesesUnbalanced, 0, 3)
        Me.layoutClauseEditor.Controls.Add(Me.fieldSelector, 0, 2)
        Me.layoutClauseEditor.Controls.Add(Me.comparisonTypeSelector, 1, 2)
        Me.layoutClauseEditor.Controls.Add(Me.lblField, 0, 1)
        Me.layoutClauseEditor.Controls.Add(Me.btnAddClause, 2, 3)
        Me.layoutClauseEditor.Dock = System.Windows.Forms.DockStyle.Top
        Me.layoutClauseEditor.Location = New System.Drawing.Point(0, 0)
        Me.layoutClauseEditor.Name = "layoutClauseEditor"
        Me.layoutClauseEditor.RowCount = 4
        Me.layoutClauseEditor.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.layoutClauseEditor.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.layoutClauseEditor.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.layoutClauseEditor.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.layoutClauseEditor.Size = New System.Drawing.Size(850, 117)
        Me.layoutClauseEditor.TabIndex = 1
        '
        'lblValue
        '
        Me.lblValue.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance16.TextVAlignAsString = "Bottom"
        Me.lblValue.Appearance = Appearance16
        Me.lblValue.Location = New System.Drawing.Point(470, 32)
        Me.lblValue.Name = "UltraLabel3"
        Me.lblValue.Size = New System.Drawing.Size(377, 23)
        Me.lblValue.TabIndex = 8
        Me.lblValue.Text = "Value:"
        '
        'lblOperator
        '
        Me.lblOperator.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance17.TextVAlignAsString = "Bottom"
        Me.lblOperator.Appearance = Appearance17
        Me.lblOperator.Location = New System.Drawing.Point(300, 32)
        Me.lblOperator.Name = "UltraLabel2"
        Me.lblOperator.Size = New System.Drawing.Size(164, 23)
        Me.lblOperator.TabIndex = 7
        Me.lblOperator.Text = "Operator:"
        '
        'lblCaption
        '
        Me.lblCaption.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance18.FontData.BoldAsString = "False"
        Appearance18.FontData.ItalicAsString = "False"
        Appearance18.FontData.Name = "Microsoft Sans Serif"
        Appearance18.FontData.SizeInPoints = 8.25!
        Appearance18.FontData.StrikeoutAsString = "False"
        Appearance18.FontData.UnderlineAsString = "False"
        Appearance18.TextVAlignAsString = "Middle"
        Me.lblCaption.Appearance = Appearance18
        Me.layoutClauseEditor.SetColumnSpan(Me.lblCaption, 3)
        Me.lblCaption.Location = New System.Drawing.Point(3, 3)
        Me.lblCaption.Name = "UltraFormattedLinkLabel1"
        Me.lblCaption.Size = New System.Drawing.Size(844, 23)
        Me.lblCaption.TabIndex = 5
        Me.lblCaption.TabStop = True
        Me.lblCaption.Value = resources.GetString("UltraFormattedLinkLabel1.Value")
        '
        'lblParenthesesUnbalanced
        '
        Me.lblParenthesesUnbalanced.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.ForeColor = System.Drawing.Color.Red
        Appearance1.TextVAlignAsString = "Bottom"
        Me.lblParenthesesUnbalanced.Appearance = Appearance1
        Me.lblParenthesesUnbalanced.Location = New System.Drawing.Point(3, 90)
        Me.lblParenthesesUnbalanced.Name = "lblParenthesesUnbalanced"
        Me.lblParenthesesUnbalanced.Size = New System.Drawing.Size(291, 24)
        Me.lblParenthesesUnbalanced.TabIndex = 4
        Me.lblParenthesesUnbalanced.Text = "Error: Parentheses are unbalanced!"
        Me.lblParenthesesUnbalanced.Visible = False
        '
        'comparisonTypeSelector
        '
        Me.comparisonTypeSelector.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.comparisonTypeSelector.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.comparisonTypeSelector.Location = New System.Drawing.Point(300, 62)
        Me.comparisonTypeSelector.Name = "comparisonTypeSelector"
        Me.comparisonTypeSelector.NullText = "<Choose Operator>"
        Me.comparisonTypeSelector.Size = New System.Drawing.Size(164, 21)
        Me.comparisonTypeSelector.TabIndex = 1
        '
        'lblField
        '
        Me.lblField.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance2.TextVAlignAsString = "Bottom"
        Me.lblField.Appearance = Appearance2
        Me.lblField.Location = New System.Drawing.Point(3, 32)
        Me.lblField.Name = "UltraLabel1"
        Me.lblField.Size = New System.Drawing.Size(291, 23)
        Me.lblField.TabIndex = 6
        Me.lblField.Text = "Field:"
        '
        'btnAddClause
        '
        Me.btnAddClause.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnAddClause.Location = New System.Drawing.Point(717, 90)
        Me.btnAddClause.Name = "btnAddClause"
        Me.btnAddClause.Size = New System.Drawing.Size(130, 24)
        Me.btnAddClause.TabIndex = 9
        Me.btnAddClause.Text = "ADD CLAUSE"
        '
        'searchClausesGrid
        '
        Me.searchClausesGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.searchClausesGrid.Location = New System.Drawing.Point(0, 117)
        Me.searchClausesGrid.Name = "searchClausesGrid"
        Me.searchClausesGrid.Size = New System.Drawing.Size(850, 246)
        Me.searchClausesGrid.TabIndex = 2
        '
        'UltraToolbarsManager1
        '
        Me.UltraToolbarsManager1.DesignerFlags = 1
        Me.UltraToolbarsManager1.DockWithinContainer = Me
        '
        '_AdvancedSearchCriteriaControl_Toolbars_Dock_Area_Left
        '
        Me._AdvancedSearchCriteriaControl_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._AdvancedSearchCriteriaControl_Toolbars_Dock_Area_Left.BackColor = System.Drawing.SystemColors.Control
        Me._AdvancedSearchCriteriaControl_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._AdvancedSearchCriteriaControl_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._AdvancedSearchCriteriaControl_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 0)
        Me._AdvancedSearchCriteriaControl_Toolbars_Dock_Area_Left.Name = "_AdvancedSearchCriteriaControl_Toolbars_Dock_Area_Left"
        Me._AdvancedSearchCriteriaControl_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 363)
        Me._AdvancedSearchCriteriaControl_Toolbars_Dock_Area_Left.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_AdvancedSearchCriteriaControl_Toolbars_Dock_Area_Right
        '
        Me._AdvancedSearchCriteriaControl_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._AdvancedSearchCriteriaControl_Toolbars_Dock_Area_Right.BackColor = System.Drawing.SystemColors.Control
        Me._AdvancedSearchCriteriaControl_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._AdvancedSearchCriteriaControl_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._AdvancedSearchCriteriaControl_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(850, 0)
        Me._AdvancedSearchCriteriaControl_Toolbars_Dock_Area_Right.Name = "_AdvancedSearchCriteriaControl_Toolbars_Dock_Area_Right"
        Me._AdvancedSearchCriteriaControl_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 363)
        Me._AdvancedSearchCriteriaControl_Toolbars_Dock_Area_Right.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_AdvancedSearchCriteriaControl_Toolbars_Dock_Area_Top
        '
        Me._AdvancedSearchCriteriaControl_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._AdvancedSearchCriteriaControl_Toolbars_Dock_Area_Top.BackColor = System.Drawing.SystemColors.Control
        Me._AdvancedSearchCriteriaControl_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._AdvancedSearchCriteriaControl_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._AdvancedSearchCriteriaControl_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._AdvancedSearchCriteriaControl_Toolbars_Dock_Area_Top.Name = "_AdvancedSearchCriteriaControl_Toolbars_Dock_Area_Top"
        Me._AdvancedSearchCriteriaControl_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(850, 0)
        Me._AdvancedSearchCriteriaControl_Toolbars_Dock_Area_Top.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_AdvancedSearchCriteriaControl_Toolbars_Dock_Area_Bottom
        '
        Me._AdvancedSearchCriteriaControl_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._AdvancedSearchCriteriaControl_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.SystemColors.Control
        Me._AdvancedSearchCriteriaControl_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._AdvancedSearchCriteriaControl_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._AdvancedSearchCriteriaControl_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 363)
        Me._AdvancedSearchCriteriaControl_Toolbars_Dock_Area_Bottom.Name = "_AdvancedSearchCriteriaControl_Toolbars_Dock_Area_Bottom"
        Me._AdvancedSearchCriteriaControl_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(850, 0)
        Me._AdvancedSearchCriteriaControl_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.UltraToolbarsManager1
        '
        'AdvancedSearchCriteriaControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.searchClausesGrid)
        Me.Controls.Add(Me.layoutClauseEditor)
        Me.Controls.Add(Me._AdvancedSearchCriteriaControl_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._AdvancedSearchCriteriaControl_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._AdvancedSearchCriteriaControl_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._AdvancedSearchCriteriaControl_Toolbars_Dock_Area_Top)
        Me.Name = "AdvancedSearchCriteriaControl"
        Me.Size = New System.Drawing.Size(850, 363)
        CType(Me.fieldSelector, System.ComponentModel.ISupportInitialize).EndInit()
        Me.layoutClauseEditor.ResumeLayout(False)
        Me.layoutClauseEditor.PerformLayout()
        CType(Me.comparisonTypeSelector, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.searchClausesGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents fieldSelector As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents layoutClauseEditor As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents comparisonTypeSelector As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents searchClausesGrid As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents lblParenthesesUnbalanced As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblCaption As Infragistics.Win.FormattedLinkLabel.UltraFormattedLinkLabel
    Friend WithEvents lblValue As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblOperator As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblField As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents btnAddClause As Infragistics.Win.Misc.UltraDropDownButton
    Friend WithEvents UltraToolbarsManager1 As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _AdvancedSearchCriteriaControl_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _AdvancedSearchCriteriaControl_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _AdvancedSearchCriteriaControl_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _AdvancedSearchCriteriaControl_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
End Class
