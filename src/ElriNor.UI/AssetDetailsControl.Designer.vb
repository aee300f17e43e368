Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinStatusBar
Imports Infragistics.Win.Misc
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AssetDetailsControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing Then
            Clear()
            _imageDownloader?.Dispose()
            _imageDownloader = Nothing

            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If

        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ItemIDLabel As UltraLabel
    Friend WithEvents SnapshotLabel As UltraLabel
    Friend WithEvents SignatureLabel As UltraLabel
    Friend WithEvents SignaturePictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents SnapshotPictureBox As ElriNor.UI.Controls.MultiImageControl
    Friend WithEvents CloseButton As UltraButton
    Friend WithEvents ItemDetailTabStrip As Infragistics.Win.UltraWinTabControl.UltraTabStripControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents DetailGrid As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents AssetHistoryGrid As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents UpdateButton As UltraButton
    Friend WithEvents PrintAssetButton As UltraButton
    Friend WithEvents miSaveItemImageAs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ItemIDDisplay As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents pnlDetails As UltraPanel
    Friend WithEvents UltraStatusBar1 As UltraStatusBar
    Friend WithEvents pnlFull As UltraPanel
    Friend WithEvents tabItems As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage2 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents gridChildItems As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents UltraToolbarsManager1 As UltraToolbarsManager
    Friend WithEvents _AssetDetailsControl_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _AssetDetailsControl_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _AssetDetailsControl_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _AssetDetailsControl_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab(True)
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab6 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab7 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.AssetHistoryGrid = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.gridChildItems = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.ItemIDLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.SnapshotLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.SignatureLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.miSaveItemImageAs = New System.Windows.Forms.ToolStripMenuItem()
        Me.CloseButton = New Infragistics.Win.Misc.UltraButton()
        Me.ItemDetailTabStrip = New Infragistics.Win.UltraWinTabControl.UltraTabStripControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.DetailGrid = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.UpdateButton = New Infragistics.Win.Misc.UltraButton()
        Me.PrintAssetButton = New Infragistics.Win.Misc.UltraButton()
        Me.SnapshotPictureBox = New ElriNor.UI.Controls.MultiImageControl()
        Me.SignaturePictureBox = New System.Windows.Forms.PictureBox()
        Me.ItemIDDisplay = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.pnlDetails = New Infragistics.Win.Misc.UltraPanel()
        Me.tabItems = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage2 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.UltraStatusBar1 = New Infragistics.Win.UltraWinStatusBar.UltraStatusBar()
        Me.pnlFull = New Infragistics.Win.Misc.UltraPanel()
        Me._AssetDetailsControl_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.UltraToolbarsManager1 = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._AssetDetailsControl_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._AssetDetailsControl_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._AssetDetailsControl_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.AssetHistoryGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.gridChildItems, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemDetailTabStrip, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ItemDetailTabStrip.SuspendLayout()
        Me.UltraTabSharedControlsPage1.SuspendLayout()
        CType(Me.DetailGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SnapshotPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SignaturePictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemIDDisplay, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDetails.ClientArea.SuspendLayout()
        Me.pnlDetails.SuspendLayout()
        CType(Me.tabItems, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabItems.SuspendLayout()
        CType(Me.UltraStatusBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFull.ClientArea.SuspendLayout()
        Me.pnlFull.SuspendLayout()
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.AssetHistoryGrid)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(1, 23)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(576, 85)
        '
        'AssetHistoryGrid
        '
        Me.AssetHistoryGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AssetHistoryGrid.Location = New System.Drawing.Point(0, 0)
        Me.AssetHistoryGrid.Name = "AssetHistoryGrid"
        Me.AssetHistoryGrid.Size = New System.Drawing.Size(576, 85)
        Me.AssetHistoryGrid.TabIndex = 22
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.gridChildItems)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(576, 85)
        '
        'gridChildItems
        '
        Me.gridChildItems.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gridChildItems.Location = New System.Drawing.Point(0, 0)
        Me.gridChildItems.Name = "gridChildItems"
        Me.gridChildItems.Size = New System.Drawing.Size(576, 85)
        Me.gridChildItems.TabIndex = 23
        '
        'ItemIDLabel
        '
        Appearance9.FontData.BoldAsString = "False"
        Appearance9.FontData.SizeInPoints = 14.0!
        Appearance9.TextVAlignAsString = "Middle"
        Me.ItemIDLabel.Appearance = Appearance9
        Me.ItemIDLabel.Location = New System.Drawing.Point(8, 7)
        Me.ItemIDLabel.Name = "ItemIDLabel"
        Me.ItemIDLabel.Size = New System.Drawing.Size(100, 23)
        Me.ItemIDLabel.TabIndex = 2
        Me.ItemIDLabel.Text = "Item ID:"
        '
        'SnapshotLabel
        '
        Me.SnapshotLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance3.FontData.BoldAsString = "True"
        Appearance3.TextVAlignAsString = "Middle"
        Me.SnapshotLabel.Appearance = Appearance3
        Me.SnapshotLabel.Location = New System.Drawing.Point(390, 171)
        Me.SnapshotLabel.Name = "SnapshotLabel"
        Me.SnapshotLabel.Size = New System.Drawing.Size(112, 23)
        Me.SnapshotLabel.TabIndex = 12
        Me.SnapshotLabel.Text = "Item Snapshot:"
        '
        'SignatureLabel
        '
        Me.SignatureLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance2.FontData.BoldAsString = "True"
        Appearance2.TextVAlignAsString = "Middle"
        Me.SignatureLabel.Appearance = Appearance2
        Me.SignatureLabel.Location = New System.Drawing.Point(390, 69)
        Me.SignatureLabel.Name = "SignatureLabel"
        Me.SignatureLabel.Size = New System.Drawing.Size(92, 23)
        Me.SignatureLabel.TabIndex = 13
        Me.SignatureLabel.Text = "Signature:"
        '
        'miSaveItemImageAs
        '
        Me.miSaveItemImageAs.Name = "miSaveItemImageAs"
        Me.miSaveItemImageAs.Size = New System.Drawing.Size(114, 22)
        Me.miSaveItemImageAs.Text = "Save As"
        '
        'CloseButton
        '
        Me.CloseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.CloseButton.Location = New System.Drawing.Point(511, 473)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(75, 25)
        Me.CloseButton.TabIndex = 18
        Me.CloseButton.Text = "&CLOSE"
        '
        'ItemDetailTabStrip
        '
        Me.ItemDetailTabStrip.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ItemDetailTabStrip.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.ItemDetailTabStrip.Location = New System.Drawing.Point(8, 39)
        Me.ItemDetailTabStrip.Name = "ItemDetailTabStrip"
        Me.ItemDetailTabStrip.SharedControls.AddRange(New System.Windows.Forms.Control() {Me.DetailGrid})
        Me.ItemDetailTabStrip.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.ItemDetailTabStrip.Size = New System.Drawing.Size(372, 314)
        Me.ItemDetailTabStrip.TabIndex = 21
        Me.ItemDetailTabStrip.TabLayoutStyle = Infragistics.Win.UltraWinTabs.TabLayoutStyle.SingleRowSizeToFit
        UltraTab2.Key = "Details"
        UltraTab2.Text = "DETAILS"
        UltraTab1.Key = "ItemVars"
        UltraTab1.Text = "ITEMVARS"
        UltraTab1.ToolTipText = "View Detailed Information"
        UltraTab3.Key = "HistoryVars"
        UltraTab3.Text = "NOTES"
        UltraTab3.ToolTipText = "View History Notes Information"
        UltraTab6.Key = "DestinationVars"
        UltraTab6.Text = "DESTINATION"
        UltraTab7.Key = "OwnerVars"
        UltraTab7.Text = "OWNER"
        Me.ItemDetailTabStrip.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab2, UltraTab1, UltraTab3, UltraTab6, UltraTab7})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Controls.Add(Me.DetailGrid)
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(1, 23)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(368, 288)
        '
        'DetailGrid
        '
        Me.DetailGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailGrid.Location = New System.Drawing.Point(0, 0)
        Me.DetailGrid.Name = "DetailGrid"
        Me.DetailGrid.Size = New System.Drawing.Size(368, 288)
        Me.DetailGrid.TabIndex = 0
        '
        'UpdateButton
        '
        Me.UpdateButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UpdateButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.UpdateButton.Location = New System.Drawing.Point(165, 473)
        Me.UpdateButton.Name = "UpdateButton"
        Me.UpdateButton.Size = New System.Drawing.Size(152, 25)
        Me.UpdateButton.TabIndex = 23
        Me.UpdateButton.Text = "UPDATE CHANGES"
        '
        'PrintAssetButton
        '
        Me.PrintAssetButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PrintAssetButton.Location = New System.Drawing.Point(8, 473)
        Me.PrintAssetButton.Name = "PrintAssetButton"
        Me.PrintAssetButton.Size = New System.Drawing.Size(148, 25)
        Me.PrintAssetButton.TabIndex = 27
        Me.PrintAssetButton.Text = "PRINT INFORMATION"
        '
        'SnapshotPictureBox
        '
        Me.SnapshotPictureBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SnapshotPictureBox.BackColor = System.Drawing.Color.Transparent
        Me.SnapshotPictureBox.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.SnapshotPictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SnapshotPictureBox.Location = New System.Drawing.Point(390, 198)
        Me.SnapshotPictureBox.Name = "SnapshotPictureBox"
        Me.SnapshotPictureBox.Size = New System.Drawing.Size(196, 156)
        Me.SnapshotPictureBox.TabIndex = 15
        Me.SnapshotPictureBox.TabStop = False
        '
        'SignaturePictureBox
        '
        Me.SignaturePictureBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SignaturePictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SignaturePictureBox.Location = New System.Drawing.Point(390, 98)
        Me.SignaturePictureBox.Name = "SignaturePictureBox"
        Me.SignaturePictureBox.Size = New System.Drawing.Size(196, 68)
        Me.SignaturePictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.SignaturePictureBox.TabIndex = 14
        Me.SignaturePictureBox.TabStop = False
        '
        'ItemIDDisplay
        '
        Appearance1.FontData.SizeInPoints = 14.0!
        Appearance1.ForeColor = System.Drawing.Color.Red
        Appearance1.TextVAlignAsString = "Middle"
        Me.ItemIDDisplay.Appearance = Appearance1
        Me.ItemIDDisplay.Location = New System.Drawing.Point(164, 2)
        Me.ItemIDDisplay.Name = "ItemIDDisplay"
        Me.ItemIDDisplay.ReadOnly = True
        Me.ItemIDDisplay.Size = New System.Drawing.Size(422, 31)
        Me.ItemIDDisplay.TabIndex = 29
        Me.ItemIDDisplay.Text = "<Item ID>"
        '
        'pnlDetails
        '
        '
        'pnlDetails.ClientArea
        '
        Me.pnlDetails.ClientArea.Controls.Add(Me.tabItems)
        Me.pnlDetails.ClientArea.Controls.Add(Me.ItemIDDisplay)
        Me.pnlDetails.ClientArea.Controls.Add(Me.ItemIDLabel)
        Me.pnlDetails.ClientArea.Controls.Add(Me.CloseButton)
        Me.pnlDetails.ClientArea.Controls.Add(Me.SnapshotLabel)
        Me.pnlDetails.ClientArea.Controls.Add(Me.PrintAssetButton)
        Me.pnlDetails.ClientArea.Controls.Add(Me.SignatureLabel)
        Me.pnlDetails.ClientArea.Controls.Add(Me.SignaturePictureBox)
        Me.pnlDetails.ClientArea.Controls.Add(Me.ItemDetailTabStrip)
        Me.pnlDetails.ClientArea.Controls.Add(Me.UpdateButton)
        Me.pnlDetails.ClientArea.Controls.Add(Me.SnapshotPictureBox)
        Me.pnlDetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlDetails.Location = New System.Drawing.Point(0, 0)
        Me.pnlDetails.Name = "pnlDetails"
        Me.pnlDetails.Size = New System.Drawing.Size(594, 504)
        Me.pnlDetails.TabIndex = 1
        '
        'tabItems
        '
        Me.tabItems.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabItems.Controls.Add(Me.UltraTabSharedControlsPage2)
        Me.tabItems.Controls.Add(Me.UltraTabPageControl1)
        Me.tabItems.Controls.Add(Me.UltraTabPageControl2)
        Me.tabItems.Location = New System.Drawing.Point(8, 356)
        Me.tabItems.Name = "tabItems"
        Me.tabItems.SharedControlsPage = Me.UltraTabSharedControlsPage2
        Me.tabItems.Size = New System.Drawing.Size(580, 111)
        Me.tabItems.TabIndex = 30
        UltraTab4.Key = "History"
        UltraTab4.TabPage = Me.UltraTabPageControl1
        UltraTab4.Text = "HISTORY"
        UltraTab5.Key = "Children"
        UltraTab5.TabPage = Me.UltraTabPageControl2
        UltraTab5.Text = "CHILD ITEMS"
        Me.tabItems.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab4, UltraTab5})
        '
        'UltraTabSharedControlsPage2
        '
        Me.UltraTabSharedControlsPage2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage2.Name = "UltraTabSharedControlsPage2"
        Me.UltraTabSharedControlsPage2.Size = New System.Drawing.Size(576, 85)
        '
        'UltraStatusBar1
        '
        Me.UltraStatusBar1.Location = New System.Drawing.Point(0, 504)
        Me.UltraStatusBar1.Name = "UltraStatusBar1"
        Me.UltraStatusBar1.Size = New System.Drawing.Size(594, 23)
        Me.UltraStatusBar1.TabIndex = 30
        Me.UltraStatusBar1.Text = "UltraStatusBar1"
        '
        'pnlFull
        '
        '
        'pnlFull.ClientArea
        '
        Me.pnlFull.ClientArea.Controls.Add(Me.pnlDetails)
        Me.pnlFull.ClientArea.Controls.Add(Me.UltraStatusBar1)
        Me.pnlFull.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFull.Location = New System.Drawing.Point(0, 0)
        Me.pnlFull.Name = "pnlFull"
        Me.pnlFull.Size = New System.Drawing.Size(594, 527)
        Me.pnlFull.TabIndex = 31
        '
        '_AssetDetailsControl_Toolbars_Dock_Area_Left
        '
        Me._AssetDetailsControl_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._AssetDetailsControl_Toolbars_Dock_Area_Left.BackColor = System.Drawing.SystemColors.Control
        Me._AssetDetailsControl_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._AssetDetailsControl_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._AssetDetailsControl_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 0)
        Me._AssetDetailsControl_Toolbars_Dock_Area_Left.Name = "_AssetDetailsControl_Toolbars_Dock_Area_Left"
        Me._AssetDetailsControl_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 527)
        Me._AssetDetailsControl_Toolbars_Dock_Area_Left.ToolbarsManager = Me.UltraToolbarsManager1
        '
        'UltraToolbarsManager1
        '
        Me.UltraToolbarsManager1.DesignerFlags = 1
        Me.UltraToolbarsManager1.DockWithinContainer = Me
        '
        '_AssetDetailsControl_Toolbars_Dock_Area_Right
        '
        Me._AssetDetailsControl_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._AssetDetailsControl_Toolbars_Dock_Area_Right.BackColor = System.Drawing.SystemColors.Control
        Me._AssetDetailsControl_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._AssetDetailsControl_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._AssetDetailsControl_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(594, 0)
        Me._AssetDetailsControl_Toolbars_Dock_Area_Right.Name = "_AssetDetailsControl_Toolbars_Dock_Area_Right"
        Me._AssetDetailsControl_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 527)
        Me._AssetDetailsControl_Toolbars_Dock_Area_Right.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_AssetDetailsControl_Toolbars_Dock_Area_Top
        '
        Me._AssetDetailsControl_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._AssetDetailsControl_Toolbars_Dock_Area_Top.BackColor = System.Drawing.SystemColors.Control
        Me._AssetDetailsControl_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._AssetDetailsControl_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._AssetDetailsControl_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._AssetDetailsControl_Toolbars_Dock_Area_Top.Name = "_AssetDetailsControl_Toolbars_Dock_Area_Top"
        Me._AssetDetailsControl_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(594, 0)
        Me._AssetDetailsControl_Toolbars_Dock_Area_Top.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_AssetDetailsControl_Toolbars_Dock_Area_Bottom
        '
        Me._AssetDetailsControl_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._AssetDetailsControl_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.SystemColors.Control
        Me._AssetDetailsControl_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._AssetDetailsControl_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._AssetDetailsControl_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 527)
        Me._AssetDetailsControl_Toolbars_Dock_Area_Bottom.Name = "_AssetDetailsControl_Toolbars_Dock_Area_Bottom"
        Me._AssetDetailsControl_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(594, 0)
        Me._AssetDetailsControl_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.UltraToolbarsManager1
        '
        'AssetDetailsControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pnlFull)
        Me.Controls.Add(Me._AssetDetailsControl_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._AssetDetailsControl_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._AssetDetailsControl_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._AssetDetailsControl_Toolbars_Dock_Area_Top)
        Me.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.Name = "AssetDetailsControl"
        Me.Size = New System.Drawing.Size(594, 527)
        Me.UltraTabPageControl1.ResumeLayout(False)
        CType(Me.AssetHistoryGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl2.ResumeLayout(False)
        CType(Me.gridChildItems, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemDetailTabStrip, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ItemDetailTabStrip.ResumeLayout(False)
        Me.UltraTabSharedControlsPage1.ResumeLayout(False)
        CType(Me.DetailGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SnapshotPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SignaturePictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemIDDisplay, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDetails.ClientArea.ResumeLayout(False)
        Me.pnlDetails.ClientArea.PerformLayout()
        Me.pnlDetails.ResumeLayout(False)
        CType(Me.tabItems, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabItems.ResumeLayout(False)
        CType(Me.UltraStatusBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFull.ClientArea.ResumeLayout(False)
        Me.pnlFull.ResumeLayout(False)
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
