<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GeneralSearchCriteriaControl
    Inherits System.Windows.Forms.UserControl

    'UserControl1 overrides dispose to clean up the component list.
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
        Dim EditorButton1 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("Search")
        Dim EditorButton2 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("Search")
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim EditorButton3 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("Search")
        Dim EditorButton4 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("Search")
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Me.SimplePackageTabPage = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.PackageInfoPanel = New Infragistics.Win.Misc.UltraPanel()
        Me.SimplePPTabPage = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.PeoplePlaceInfoPanel = New System.Windows.Forms.Panel()
        Me.SimpleNotesTabPage = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.NotesInfoPanel = New System.Windows.Forms.Panel()
        Me.CurrentGroupBox = New Infragistics.Win.Misc.UltraGroupBox()
        Me.layoutCurrent = New System.Windows.Forms.TableLayoutPanel()
        Me.txtCurrentId = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtCurrentName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblId = New Infragistics.Win.Misc.UltraLabel()
        Me.lblName = New Infragistics.Win.Misc.UltraLabel()
        Me.OwnerGroupBox = New Infragistics.Win.Misc.UltraGroupBox()
        Me.layoutOwner = New System.Windows.Forms.TableLayoutPanel()
        Me.txtOwnerId = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtOwnerName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblId2 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblName2 = New Infragistics.Win.Misc.UltraLabel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblSearchOn = New Infragistics.Win.Misc.UltraLabel()
        Me.cboRecipSearchType = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.StatusNOTCheckBox = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.WildCardLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.DateLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.S_TrackingLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.txtAssetId = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.StatusLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.CarrierLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.ParentIDLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.txtParentId = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.SimpleSearchTabControl = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.SimpleSearchSharedTabPage = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.cbProcessCarrierRelationship = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.StatusCombo = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
        Me.CarrierNOTCheckBox = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.CarrierCombo = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.DateRangeControl1 = New ElriNor.UI.DateRangeControl()
        Me.SimplePackageTabPage.SuspendLayout()
        Me.SimplePPTabPage.SuspendLayout()
        Me.SimpleNotesTabPage.SuspendLayout()
        CType(Me.CurrentGroupBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CurrentGroupBox.SuspendLayout()
        Me.layoutCurrent.SuspendLayout()
        CType(Me.txtCurrentId, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCurrentName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OwnerGroupBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.OwnerGroupBox.SuspendLayout()
        Me.layoutOwner.SuspendLayout()
        CType(Me.txtOwnerId, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOwnerName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.cboRecipSearchType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusNOTCheckBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAssetId, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtParentId, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SimpleSearchTabControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SimpleSearchTabControl.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        CType(Me.cbProcessCarrierRelationship, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel5.SuspendLayout()
        CType(Me.CarrierNOTCheckBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CarrierCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SimplePackageTabPage
        '
        Me.SimplePackageTabPage.Controls.Add(Me.PackageInfoPanel)
        Me.SimplePackageTabPage.Location = New System.Drawing.Point(1, 23)
        Me.SimplePackageTabPage.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.SimplePackageTabPage.Name = "SimplePackageTabPage"
        Me.SimplePackageTabPage.Size = New System.Drawing.Size(836, 253)
        '
        'PackageInfoPanel
        '
        Me.PackageInfoPanel.AutoScroll = True
        Me.PackageInfoPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PackageInfoPanel.Location = New System.Drawing.Point(0, 0)
        Me.PackageInfoPanel.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.PackageInfoPanel.Name = "PackageInfoPanel"
        Me.PackageInfoPanel.Size = New System.Drawing.Size(836, 253)
        Me.PackageInfoPanel.TabIndex = 0
        '
        'SimplePPTabPage
        '
        Me.SimplePPTabPage.Controls.Add(Me.PeoplePlaceInfoPanel)
        Me.SimplePPTabPage.Location = New System.Drawing.Point(-10000, -10000)
        Me.SimplePPTabPage.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.SimplePPTabPage.Name = "SimplePPTabPage"
        Me.SimplePPTabPage.Size = New System.Drawing.Size(836, 253)
        '
        'PeoplePlaceInfoPanel
        '
        Me.PeoplePlaceInfoPanel.AutoScroll = True
        Me.PeoplePlaceInfoPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PeoplePlaceInfoPanel.Location = New System.Drawing.Point(0, 0)
        Me.PeoplePlaceInfoPanel.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.PeoplePlaceInfoPanel.Name = "PeoplePlaceInfoPanel"
        Me.PeoplePlaceInfoPanel.Size = New System.Drawing.Size(836, 253)
        Me.PeoplePlaceInfoPanel.TabIndex = 0
        '
        'SimpleNotesTabPage
        '
        Me.SimpleNotesTabPage.Controls.Add(Me.NotesInfoPanel)
        Me.SimpleNotesTabPage.Location = New System.Drawing.Point(-10000, -10000)
        Me.SimpleNotesTabPage.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.SimpleNotesTabPage.Name = "SimpleNotesTabPage"
        Me.SimpleNotesTabPage.Size = New System.Drawing.Size(836, 253)
        '
        'NotesInfoPanel
        '
        Me.NotesInfoPanel.AutoScroll = True
        Me.NotesInfoPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NotesInfoPanel.Location = New System.Drawing.Point(0, 0)
        Me.NotesInfoPanel.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.NotesInfoPanel.Name = "NotesInfoPanel"
        Me.NotesInfoPanel.Size = New System.Drawing.Size(836, 253)
        Me.NotesInfoPanel.TabIndex = 0
        '
        'CurrentGroupBox
        '
        Me.CurrentGroupBox.Controls.Add(Me.layoutCurrent)
        Me.CurrentGroupBox.Location = New System.Drawing.Point(7, 290)
        Me.CurrentGroupBox.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.CurrentGroupBox.Name = "CurrentGroupBox"
        Me.CurrentGroupBox.Size = New System.Drawing.Size(738, 66)
        Me.CurrentGroupBox.TabIndex = 5
        Me.CurrentGroupBox.Text = "CURRENT"
        Me.CurrentGroupBox.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'layoutCurrent
        '
        Me.layoutCurrent.ColumnCount = 4
        Me.layoutCurrent.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 79.0!))
        Me.layoutCurrent.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.layoutCurrent.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.layoutCurrent.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.layoutCurrent.Controls.Add(Me.txtCurrentId, 3, 0)
        Me.layoutCurrent.Controls.Add(Me.txtCurrentName, 1, 0)
        Me.layoutCurrent.Controls.Add(Me.lblId, 2, 0)
        Me.layoutCurrent.Controls.Add(Me.lblName, 0, 0)
        Me.layoutCurrent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.layoutCurrent.Location = New System.Drawing.Point(3, 16)
        Me.layoutCurrent.Name = "layoutCurrent"
        Me.layoutCurrent.RowCount = 1
        Me.layoutCurrent.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.layoutCurrent.Size = New System.Drawing.Size(732, 33)
        Me.layoutCurrent.TabIndex = 91
        '
        'txtCurrentId
        '
        Me.txtCurrentId.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        EditorButton1.Key = "Search"
        Me.txtCurrentId.ButtonsRight.Add(EditorButton1)
        Me.txtCurrentId.Location = New System.Drawing.Point(434, 6)
        Me.txtCurrentId.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtCurrentId.Name = "txtCurrentId"
        Me.txtCurrentId.NullText = "Current ID"
        Me.txtCurrentId.Size = New System.Drawing.Size(294, 21)
        Me.txtCurrentId.TabIndex = 1
        '
        'txtCurrentName
        '
        Me.txtCurrentName.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        EditorButton2.Key = "Search"
        Me.txtCurrentName.ButtonsRight.Add(EditorButton2)
        Me.txtCurrentName.Location = New System.Drawing.Point(83, 6)
        Me.txtCurrentName.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtCurrentName.Name = "txtCurrentName"
        Me.txtCurrentName.NullText = "Current Name"
        Me.txtCurrentName.Size = New System.Drawing.Size(293, 21)
        Me.txtCurrentName.TabIndex = 0
        '
        'lblId
        '
        Me.lblId.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.TextVAlignAsString = "Middle"
        Me.lblId.Appearance = Appearance1
        Me.lblId.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblId.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblId.Location = New System.Drawing.Point(384, 5)
        Me.lblId.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.lblId.Name = "UltraLabel4"
        Me.lblId.Size = New System.Drawing.Size(42, 23)
        Me.lblId.TabIndex = 2
        Me.lblId.Text = "ID:"
        '
        'lblName
        '
        Me.lblName.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance2.TextVAlignAsString = "Middle"
        Me.lblName.Appearance = Appearance2
        Me.lblName.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblName.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblName.Location = New System.Drawing.Point(4, 5)
        Me.lblName.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.lblName.Name = "UltraLabel1"
        Me.lblName.Size = New System.Drawing.Size(71, 23)
        Me.lblName.TabIndex = 0
        Me.lblName.Text = "Name:"
        '
        'OwnerGroupBox
        '
        Me.OwnerGroupBox.Controls.Add(Me.layoutOwner)
        Me.OwnerGroupBox.Location = New System.Drawing.Point(7, 195)
        Me.OwnerGroupBox.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.OwnerGroupBox.Name = "OwnerGroupBox"
        Me.OwnerGroupBox.Size = New System.Drawing.Size(738, 95)
        Me.OwnerGroupBox.TabIndex = 4
        Me.OwnerGroupBox.Text = "PERSON / PLACE"
        Me.OwnerGroupBox.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'layoutOwner
        '
        Me.layoutOwner.ColumnCount = 4
        Me.layoutOwner.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 81.0!))
        Me.layoutOwner.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.layoutOwner.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.layoutOwner.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.layoutOwner.Controls.Add(Me.txtOwnerId, 3, 1)
        Me.layoutOwner.Controls.Add(Me.txtOwnerName, 1, 1)
        Me.layoutOwner.Controls.Add(Me.lblId2, 2, 1)
        Me.layoutOwner.Controls.Add(Me.lblName2, 0, 1)
        Me.layoutOwner.Controls.Add(Me.TableLayoutPanel1, 0, 0)
        Me.layoutOwner.Dock = System.Windows.Forms.DockStyle.Fill
        Me.layoutOwner.Location = New System.Drawing.Point(3, 16)
        Me.layoutOwner.Name = "layoutOwner"
        Me.layoutOwner.RowCount = 2
        Me.layoutOwner.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 31.0!))
        Me.layoutOwner.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.layoutOwner.Size = New System.Drawing.Size(732, 70)
        Me.layoutOwner.TabIndex = 91
        '
        'txtOwnerId
        '
        Me.txtOwnerId.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        EditorButton3.Key = "Search"
        Me.txtOwnerId.ButtonsRight.Add(EditorButton3)
        Me.txtOwnerId.Location = New System.Drawing.Point(435, 40)
        Me.txtOwnerId.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtOwnerId.Name = "txtOwnerId"
        Me.txtOwnerId.NullText = "Owner ID"
        Me.txtOwnerId.Size = New System.Drawing.Size(293, 21)
        Me.txtOwnerId.TabIndex = 1
        '
        'txtOwnerName
        '
        Me.txtOwnerName.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        EditorButton4.Key = "Search"
        Me.txtOwnerName.ButtonsRight.Add(EditorButton4)
        Me.txtOwnerName.Location = New System.Drawing.Point(85, 40)
        Me.txtOwnerName.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtOwnerName.Name = "txtOwnerName"
        Me.txtOwnerName.NullText = "Owner Name"
        Me.txtOwnerName.Size = New System.Drawing.Size(292, 21)
        Me.txtOwnerName.TabIndex = 0
        '
        'lblId2
        '
        Me.lblId2.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance3.TextVAlignAsString = "Middle"
        Me.lblId2.Appearance = Appearance3
        Me.lblId2.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblId2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblId2.Location = New System.Drawing.Point(385, 39)
        Me.lblId2.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.lblId2.Name = "UltraLabel2"
        Me.lblId2.Size = New System.Drawing.Size(42, 23)
        Me.lblId2.TabIndex = 2
        Me.lblId2.Text = "ID:"
        '
        'lblName2
        '
        Me.lblName2.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance4.TextVAlignAsString = "Middle"
        Me.lblName2.Appearance = Appearance4
        Me.lblName2.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblName2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblName2.Location = New System.Drawing.Point(4, 39)
        Me.lblName2.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.lblName2.Name = "UltraLabel3"
        Me.lblName2.Size = New System.Drawing.Size(73, 23)
        Me.lblName2.TabIndex = 0
        Me.lblName2.Text = "Name:"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.layoutOwner.SetColumnSpan(Me.TableLayoutPanel1, 4)
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 11.20219!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 88.79781!))
        Me.TableLayoutPanel1.Controls.Add(Me.lblSearchOn, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cboRecipSearchType, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(732, 31)
        Me.TableLayoutPanel1.TabIndex = 3
        '
        'lblSearchOn
        '
        Me.lblSearchOn.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance5.TextVAlignAsString = "Middle"
        Me.lblSearchOn.Appearance = Appearance5
        Me.lblSearchOn.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblSearchOn.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblSearchOn.Location = New System.Drawing.Point(4, 4)
        Me.lblSearchOn.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.lblSearchOn.Name = "UltraLabel5"
        Me.lblSearchOn.Size = New System.Drawing.Size(74, 23)
        Me.lblSearchOn.TabIndex = 1
        Me.lblSearchOn.Text = "Search on:"
        '
        'cboRecipSearchType
        '
        Me.cboRecipSearchType.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cboRecipSearchType.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.cboRecipSearchType.Location = New System.Drawing.Point(85, 5)
        Me.cboRecipSearchType.Name = "cboRecipSearchType"
        Me.cboRecipSearchType.Size = New System.Drawing.Size(194, 21)
        Me.cboRecipSearchType.TabIndex = 0
        '
        'StatusNOTCheckBox
        '
        Me.StatusNOTCheckBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StatusNOTCheckBox.Location = New System.Drawing.Point(414, 3)
        Me.StatusNOTCheckBox.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.StatusNOTCheckBox.Name = "StatusNOTCheckBox"
        Me.StatusNOTCheckBox.Size = New System.Drawing.Size(52, 28)
        Me.StatusNOTCheckBox.TabIndex = 1
        Me.StatusNOTCheckBox.Text = "NOT"
        '
        'WildCardLabel1
        '
        Appearance6.FontData.SizeInPoints = 7.0!
        Appearance6.TextVAlignAsString = "Middle"
        Me.WildCardLabel1.Appearance = Appearance6
        Me.WildCardLabel1.BackColorInternal = System.Drawing.Color.Transparent
        Me.WildCardLabel1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.WildCardLabel1.Location = New System.Drawing.Point(601, 38)
        Me.WildCardLabel1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.WildCardLabel1.Name = "WildCardLabel1"
        Me.WildCardLabel1.Size = New System.Drawing.Size(138, 23)
        Me.WildCardLabel1.TabIndex = 87
        Me.WildCardLabel1.Text = "(* - Wildcards)"
        '
        'DateLabel
        '
        Appearance7.TextVAlignAsString = "Middle"
        Me.DateLabel.Appearance = Appearance7
        Me.DateLabel.BackColorInternal = System.Drawing.Color.Transparent
        Me.DateLabel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.DateLabel.Location = New System.Drawing.Point(8, 38)
        Me.DateLabel.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.DateLabel.Name = "DateLabel"
        Me.DateLabel.Size = New System.Drawing.Size(108, 23)
        Me.DateLabel.TabIndex = 70
        Me.DateLabel.Text = "Date:"
        '
        'S_TrackingLabel
        '
        Me.S_TrackingLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance8.TextVAlignAsString = "Middle"
        Me.S_TrackingLabel.Appearance = Appearance8
        Me.S_TrackingLabel.BackColorInternal = System.Drawing.Color.Transparent
        Me.S_TrackingLabel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.S_TrackingLabel.Location = New System.Drawing.Point(4, 4)
        Me.S_TrackingLabel.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.S_TrackingLabel.Name = "S_TrackingLabel"
        Me.S_TrackingLabel.Size = New System.Drawing.Size(84, 23)
        Me.S_TrackingLabel.TabIndex = 66
        Me.S_TrackingLabel.Text = "Tracking #:"
        '
        'txtAssetId
        '
        Me.txtAssetId.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAssetId.Location = New System.Drawing.Point(96, 5)
        Me.txtAssetId.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtAssetId.Name = "txtAssetId"
        Me.txtAssetId.NullText = "Tracking #"
        Me.txtAssetId.Size = New System.Drawing.Size(296, 21)
        Me.txtAssetId.TabIndex = 0
        '
        'StatusLabel
        '
        Me.StatusLabel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance9.TextVAlignAsString = "Middle"
        Me.StatusLabel.Appearance = Appearance9
        Me.StatusLabel.BackColorInternal = System.Drawing.Color.Transparent
        Me.StatusLabel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.StatusLabel.Location = New System.Drawing.Point(4, 3)
        Me.StatusLabel.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.StatusLabel.Name = "StatusLabel"
        Me.StatusLabel.Size = New System.Drawing.Size(92, 28)
        Me.StatusLabel.TabIndex = 78
        Me.StatusLabel.Text = "Status:"
        '
        'CarrierLabel
        '
        Me.CarrierLabel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance10.TextVAlignAsString = "Middle"
        Me.CarrierLabel.Appearance = Appearance10
        Me.CarrierLabel.BackColorInternal = System.Drawing.Color.Transparent
        Me.CarrierLabel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CarrierLabel.Location = New System.Drawing.Point(4, 37)
        Me.CarrierLabel.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.CarrierLabel.Name = "CarrierLabel"
        Me.CarrierLabel.Size = New System.Drawing.Size(92, 26)
        Me.CarrierLabel.TabIndex = 81
        Me.CarrierLabel.Text = "Carrier:"
        '
        'ParentIDLabel
        '
        Me.ParentIDLabel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance11.TextVAlignAsString = "Middle"
        Me.ParentIDLabel.Appearance = Appearance11
        Me.ParentIDLabel.BackColorInternal = System.Drawing.Color.Transparent
        Me.ParentIDLabel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ParentIDLabel.Location = New System.Drawing.Point(515, 3)
        Me.ParentIDLabel.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.ParentIDLabel.Name = "ParentIDLabel"
        Me.ParentIDLabel.Size = New System.Drawing.Size(72, 25)
        Me.ParentIDLabel.TabIndex = 68
        Me.ParentIDLabel.Text = "Parent ID:"
        '
        'txtParentId
        '
        Me.txtParentId.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtParentId.Location = New System.Drawing.Point(595, 5)
        Me.txtParentId.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtParentId.Name = "txtParentId"
        Me.txtParentId.NullText = "Parent ID"
        Me.txtParentId.Size = New System.Drawing.Size(196, 21)
        Me.txtParentId.TabIndex = 1
        '
        'SimpleSearchTabControl
        '
        Me.SimpleSearchTabControl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SimpleSearchTabControl.Controls.Add(Me.SimpleSearchSharedTabPage)
        Me.SimpleSearchTabControl.Controls.Add(Me.SimplePackageTabPage)
        Me.SimpleSearchTabControl.Controls.Add(Me.SimplePPTabPage)
        Me.SimpleSearchTabControl.Controls.Add(Me.SimpleNotesTabPage)
        Me.SimpleSearchTabControl.Location = New System.Drawing.Point(7, 370)
        Me.SimpleSearchTabControl.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.SimpleSearchTabControl.Name = "SimpleSearchTabControl"
        Me.SimpleSearchTabControl.SharedControlsPage = Me.SimpleSearchSharedTabPage
        Me.SimpleSearchTabControl.Size = New System.Drawing.Size(840, 269)
        Me.SimpleSearchTabControl.TabIndex = 6
        Me.SimpleSearchTabControl.TabLayoutStyle = Infragistics.Win.UltraWinTabs.TabLayoutStyle.SingleRowSizeToFit
        UltraTab1.Key = "SimplePackageInfo"
        UltraTab1.TabPage = Me.SimplePackageTabPage
        UltraTab1.Text = "PACKAGE INFO"
        UltraTab2.Key = "SimplePPInfo"
        UltraTab2.TabPage = Me.SimplePPTabPage
        UltraTab2.Text = "PERSON / PLACE INFO"
        UltraTab3.Key = "SimpleNotesInfo"
        UltraTab3.TabPage = Me.SimpleNotesTabPage
        UltraTab3.Text = "NOTES"
        Me.SimpleSearchTabControl.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3})
        '
        'SimpleSearchSharedTabPage
        '
        Me.SimpleSearchSharedTabPage.Location = New System.Drawing.Point(-10000, -10000)
        Me.SimpleSearchSharedTabPage.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.SimpleSearchSharedTabPage.Name = "SimpleSearchSharedTabPage"
        Me.SimpleSearchSharedTabPage.Size = New System.Drawing.Size(836, 253)
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.ColumnCount = 5
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 92.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 60.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 115.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 40.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.cbProcessCarrierRelationship, 2, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.S_TrackingLabel, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.txtAssetId, 1, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.ParentIDLabel, 3, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.txtParentId, 4, 0)
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(4, 2)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 1
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(795, 31)
        Me.TableLayoutPanel4.TabIndex = 0
        '
        'cbProcessCarrierRelationship
        '
        Me.cbProcessCarrierRelationship.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbProcessCarrierRelationship.Location = New System.Drawing.Point(399, 0)
        Me.cbProcessCarrierRelationship.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.cbProcessCarrierRelationship.Name = "cbProcessCarrierRelationship"
        Me.cbProcessCarrierRelationship.Size = New System.Drawing.Size(109, 31)
        Me.cbProcessCarrierRelationship.TabIndex = 89
        Me.cbProcessCarrierRelationship.Text = "Process Carrier Relationship"
        '
        'StatusCombo
        '
        Me.StatusCombo.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StatusCombo.CheckedListSettings.CheckBoxStyle = Infragistics.Win.CheckStyle.CheckBox
        Me.StatusCombo.CheckedListSettings.EditorValueSource = Infragistics.Win.EditorWithComboValueSource.CheckedItems
        Me.StatusCombo.CheckedListSettings.ItemCheckArea = Infragistics.Win.ItemCheckArea.Item
        Me.StatusCombo.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.StatusCombo.Location = New System.Drawing.Point(103, 6)
        Me.StatusCombo.Name = "StatusCombo"
        Me.StatusCombo.Size = New System.Drawing.Size(304, 21)
        Me.StatusCombo.TabIndex = 0
        '
        'TableLayoutPanel5
        '
        Me.TableLayoutPanel5.ColumnCount = 3
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TableLayoutPanel5.Controls.Add(Me.CarrierNOTCheckBox, 2, 1)
        Me.TableLayoutPanel5.Controls.Add(Me.CarrierCombo, 1, 1)
        Me.TableLayoutPanel5.Controls.Add(Me.StatusCombo, 1, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.CarrierLabel, 0, 1)
        Me.TableLayoutPanel5.Controls.Add(Me.StatusLabel, 0, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.StatusNOTCheckBox, 2, 0)
        Me.TableLayoutPanel5.Location = New System.Drawing.Point(8, 116)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.RowCount = 2
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 51.94805!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 48.05195!))
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(470, 66)
        Me.TableLayoutPanel5.TabIndex = 2
        '
        'CarrierNOTCheckBox
        '
        Me.CarrierNOTCheckBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CarrierNOTCheckBox.Location = New System.Drawing.Point(414, 37)
        Me.CarrierNOTCheckBox.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.CarrierNOTCheckBox.Name = "CarrierNOTCheckBox"
        Me.CarrierNOTCheckBox.Size = New System.Drawing.Size(52, 26)
        Me.CarrierNOTCheckBox.TabIndex = 3
        Me.CarrierNOTCheckBox.Text = "NOT"
        '
        'CarrierCombo
        '
        Me.CarrierCombo.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CarrierCombo.CheckedListSettings.CheckBoxStyle = Infragistics.Win.CheckStyle.CheckBox
        Me.CarrierCombo.CheckedListSettings.EditorValueSource = Infragistics.Win.EditorWithComboValueSource.CheckedItems
        Me.CarrierCombo.CheckedListSettings.ItemCheckArea = Infragistics.Win.ItemCheckArea.Item
        Me.CarrierCombo.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.CarrierCombo.Location = New System.Drawing.Point(103, 39)
        Me.CarrierCombo.Name = "CarrierCombo"
        Me.CarrierCombo.Size = New System.Drawing.Size(304, 21)
        Me.CarrierCombo.TabIndex = 2
        '
        'DateRangeControl1
        '
        Me.DateRangeControl1.Location = New System.Drawing.Point(88, 34)
        Me.DateRangeControl1.Name = "DateRangeControl1"
        Me.DateRangeControl1.Size = New System.Drawing.Size(504, 80)
        Me.DateRangeControl1.TabIndex = 1
        '
        'GeneralSearchCriteriaControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.DateRangeControl1)
        Me.Controls.Add(Me.TableLayoutPanel5)
        Me.Controls.Add(Me.TableLayoutPanel4)
        Me.Controls.Add(Me.CurrentGroupBox)
        Me.Controls.Add(Me.OwnerGroupBox)
        Me.Controls.Add(Me.WildCardLabel1)
        Me.Controls.Add(Me.DateLabel)
        Me.Controls.Add(Me.SimpleSearchTabControl)
        Me.Name = "GeneralSearchCriteriaControl"
        Me.Size = New System.Drawing.Size(851, 633)
        Me.SimplePackageTabPage.ResumeLayout(False)
        Me.SimplePPTabPage.ResumeLayout(False)
        Me.SimpleNotesTabPage.ResumeLayout(False)
        CType(Me.CurrentGroupBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CurrentGroupBox.ResumeLayout(False)
        Me.layoutCurrent.ResumeLayout(False)
        Me.layoutCurrent.PerformLayout()
        CType(Me.txtCurrentId, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCurrentName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OwnerGroupBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.OwnerGroupBox.ResumeLayout(False)
        Me.layoutOwner.ResumeLayout(False)
        Me.layoutOwner.PerformLayout()
        CType(Me.txtOwnerId, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOwnerName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.cboRecipSearchType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusNOTCheckBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAssetId, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtParentId, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SimpleSearchTabControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SimpleSearchTabControl.ResumeLayout(False)
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        CType(Me.cbProcessCarrierRelationship, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusCombo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.TableLayoutPanel5.PerformLayout()
        CType(Me.CarrierNOTCheckBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CarrierCombo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CurrentGroupBox As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents lblName As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtCurrentName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtCurrentId As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblId As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents OwnerGroupBox As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents lblName2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtOwnerName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtOwnerId As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblId2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents StatusNOTCheckBox As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents WildCardLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents DateLabel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents S_TrackingLabel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtAssetId As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents StatusLabel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents CarrierLabel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents ParentIDLabel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtParentId As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents SimpleSearchTabControl As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents SimpleSearchSharedTabPage As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents SimplePackageTabPage As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents PackageInfoPanel As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents SimplePPTabPage As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents PeoplePlaceInfoPanel As System.Windows.Forms.Panel
    Friend WithEvents SimpleNotesTabPage As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents NotesInfoPanel As System.Windows.Forms.Panel

    Friend WithEvents layoutOwner As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents layoutCurrent As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents StatusCombo As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents TableLayoutPanel5 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents CarrierNOTCheckBox As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents CarrierCombo As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents DateRangeControl1 As ElriNor.UI.DateRangeControl
    Friend WithEvents cbProcessCarrierRelationship As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cboRecipSearchType As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lblSearchOn As Infragistics.Win.Misc.UltraLabel
End Class
