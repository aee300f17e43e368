<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class IntraOptionDialog
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
    Friend WithEvents OptionTree As Infragistics.Win.UltraWinTree.UltraTree
    Friend WithEvents ApplyButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents CancelButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents OkButton As Infragistics.Win.Misc.UltraButton
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim UltraTreeNode1 As Infragistics.Win.UltraWinTree.UltraTreeNode = New Infragistics.Win.UltraWinTree.UltraTreeNode()
        Dim ComponentResourceManager As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(IntraOptionDialog))
        Dim UltraTreeNode2 As Infragistics.Win.UltraWinTree.UltraTreeNode = New Infragistics.Win.UltraWinTree.UltraTreeNode()
        Dim UltraTreeNode3 As Infragistics.Win.UltraWinTree.UltraTreeNode = New Infragistics.Win.UltraWinTree.UltraTreeNode()
        Dim UltraTreeNode4 As Infragistics.Win.UltraWinTree.UltraTreeNode = New Infragistics.Win.UltraWinTree.UltraTreeNode()
        Dim UltraTreeNode5 As Infragistics.Win.UltraWinTree.UltraTreeNode = New Infragistics.Win.UltraWinTree.UltraTreeNode()
        Dim UltraTreeNode6 As Infragistics.Win.UltraWinTree.UltraTreeNode = New Infragistics.Win.UltraWinTree.UltraTreeNode()
        Dim UltraTreeNode7 As Infragistics.Win.UltraWinTree.UltraTreeNode = New Infragistics.Win.UltraWinTree.UltraTreeNode()
        Dim Override1 As Infragistics.Win.UltraWinTree.Override = New Infragistics.Win.UltraWinTree.Override()
        Me.OptionTree = New Infragistics.Win.UltraWinTree.UltraTree()
        Me.ApplyButton = New Infragistics.Win.Misc.UltraButton()
        Me.CancelButton = New Infragistics.Win.Misc.UltraButton()
        Me.OkButton = New Infragistics.Win.Misc.UltraButton()
        Me.HolderPanel = New System.Windows.Forms.Panel()
        CType(Me.OptionTree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OptionTree
        '
        Me.OptionTree.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.OptionTree.HideSelection = False
        Me.OptionTree.Location = New System.Drawing.Point(8, 8)
        Me.OptionTree.Name = "OptionTree"
        UltraTreeNode1.Key = "IntraOpt"
        UltraTreeNode1.LeftImages.Add(CType(ComponentResourceManager.GetObject("UltraTreeNode1.LeftImages"), Object))
        UltraTreeNode2.Key = "LabelDes"
        UltraTreeNode2.LeftImages.Add(CType(ComponentResourceManager.GetObject("UltraTreeNode2.LeftImages"), Object))
        UltraTreeNode2.Text = "Label Options"
        UltraTreeNode3.Key = "PostSort"
        UltraTreeNode3.LeftImages.Add(CType(ComponentResourceManager.GetObject("UltraTreeNode3.LeftImages"), Object))
        UltraTreeNode3.Text = "Post-Submit"
        UltraTreeNode4.Key = "ToDo"
        UltraTreeNode4.Text = "To-Do Screen"
        UltraTreeNode1.Nodes.AddRange(New Infragistics.Win.UltraWinTree.UltraTreeNode() {UltraTreeNode2, UltraTreeNode3, UltraTreeNode4})
        UltraTreeNode1.Text = "Intra Options"
        UltraTreeNode5.Key = "SysOptions"
        UltraTreeNode5.LeftImages.Add(CType(ComponentResourceManager.GetObject("UltraTreeNode5.LeftImages"), Object))
        UltraTreeNode6.Key = "SigCapture"
        UltraTreeNode6.LeftImages.Add(CType(ComponentResourceManager.GetObject("UltraTreeNode6.LeftImages"), Object))
        UltraTreeNode6.Text = "Signature Capture"
        UltraTreeNode7.Key = "WebCam"
        UltraTreeNode7.LeftImages.Add(CType(ComponentResourceManager.GetObject("UltraTreeNode7.LeftImages"), Object))
        UltraTreeNode7.Text = "Web Camera"
        UltraTreeNode5.Nodes.AddRange(New Infragistics.Win.UltraWinTree.UltraTreeNode() {UltraTreeNode6, UltraTreeNode7})
        UltraTreeNode5.Text = "System Options"
        Me.OptionTree.Nodes.AddRange(New Infragistics.Win.UltraWinTree.UltraTreeNode() {UltraTreeNode1, UltraTreeNode5})
        Override1.SelectionType = Infragistics.Win.UltraWinTree.SelectType.Extended
        Override1.ShowExpansionIndicator = Infragistics.Win.UltraWinTree.ShowExpansionIndicator.CheckOnExpand
        Override1.Sort = Infragistics.Win.UltraWinTree.SortType.Ascending
        Me.OptionTree.Override = Override1
        Me.OptionTree.ShowLines = False
        Me.OptionTree.ShowRootLines = False
        Me.OptionTree.Size = New System.Drawing.Size(168, 434)
        Me.OptionTree.TabIndex = 0
        '
        'ApplyButton
        '
        Me.ApplyButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ApplyButton.Location = New System.Drawing.Point(477, 484)
        Me.ApplyButton.Name = "ApplyButton"
        Me.ApplyButton.Size = New System.Drawing.Size(75, 25)
        Me.ApplyButton.TabIndex = 1
        Me.ApplyButton.Text = "&Apply"
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton.Location = New System.Drawing.Point(397, 484)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.Size = New System.Drawing.Size(75, 25)
        Me.CancelButton.TabIndex = 2
        Me.CancelButton.Text = "&Cancel"
        '
        'OkButton
        '
        Me.OkButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OkButton.Location = New System.Drawing.Point(317, 484)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Size = New System.Drawing.Size(75, 25)
        Me.OkButton.TabIndex = 3
        Me.OkButton.Text = "&OK"
        '
        'HolderPanel
        '
        Me.HolderPanel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HolderPanel.BackColor = System.Drawing.Color.Transparent
        Me.HolderPanel.Location = New System.Drawing.Point(184, 8)
        Me.HolderPanel.Name = "HolderPanel"
        Me.HolderPanel.Size = New System.Drawing.Size(365, 434)
        Me.HolderPanel.TabIndex = 5
        '
        'IntraOptionDialog
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(557, 514)
        Me.Controls.Add(Me.HolderPanel)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.ApplyButton)
        Me.Controls.Add(Me.OptionTree)
        Me.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(ComponentResourceManager.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "IntraOptionDialog"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Intra Desktop Preferences..."
        CType(Me.OptionTree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents HolderPanel As Panel
End Class
