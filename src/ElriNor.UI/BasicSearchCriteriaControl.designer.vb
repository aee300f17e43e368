<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BasicSearchCriteriaControl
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
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim EditorButton1 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("Search")
        Dim EditorButton3 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("Search")
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.gbDestination = New Infragistics.Win.Misc.UltraGroupBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblName = New Infragistics.Win.Misc.UltraLabel()
        Me.txtOwnerId = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtOwnerName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblId = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTrackingNumber = New Infragistics.Win.Misc.UltraLabel()
        Me.txtAssetId = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.cbProcessCarrierRelationship = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        CType(Me.gbDestination, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbDestination.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.txtOwnerId, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOwnerName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAssetId, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.cbProcessCarrierRelationship, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gbDestination
        '
        Me.gbDestination.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbDestination.Controls.Add(Me.TableLayoutPanel1)
        Me.gbDestination.Location = New System.Drawing.Point(23, 59)
        Me.gbDestination.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.gbDestination.Name = "UltraGroupBox1"
        Me.gbDestination.Size = New System.Drawing.Size(726, 60)
        Me.gbDestination.TabIndex = 1
        Me.gbDestination.Text = "DESTINATION"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 4
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 60.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 40.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.lblName, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtOwnerId, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtOwnerName, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblId, 2, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 16)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(720, 41)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'lblName
        '
        Me.lblName.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.TextVAlignAsString = "Middle"
        Me.lblName.Appearance = Appearance1
        Me.lblName.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblName.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblName.Location = New System.Drawing.Point(4, 3)
        Me.lblName.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.lblName.Name = "UltraLabel8"
        Me.lblName.Size = New System.Drawing.Size(72, 35)
        Me.lblName.TabIndex = 0
        Me.lblName.Text = "Name:"
        '
        'txtOwnerId
        '
        Me.txtOwnerId.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        EditorButton1.Key = "Search"
        Me.txtOwnerId.ButtonsRight.Add(EditorButton1)
        Me.txtOwnerId.Location = New System.Drawing.Point(484, 10)
        Me.txtOwnerId.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtOwnerId.Name = "txtOwnerId"
        Me.txtOwnerId.NullText = "Destination ID"
        Me.txtOwnerId.Size = New System.Drawing.Size(232, 21)
        Me.txtOwnerId.TabIndex = 1
        '
        'txtOwnerName
        '
        Me.txtOwnerName.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        EditorButton3.Key = "Search"
        Me.txtOwnerName.ButtonsRight.Add(EditorButton3)
        Me.txtOwnerName.Location = New System.Drawing.Point(84, 10)
        Me.txtOwnerName.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtOwnerName.Name = "txtOwnerName"
        Me.txtOwnerName.NullText = "Destination Name"
        Me.txtOwnerName.Size = New System.Drawing.Size(352, 21)
        Me.txtOwnerName.TabIndex = 0
        '
        'lblId
        '
        Me.lblId.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance6.TextVAlignAsString = "Middle"
        Me.lblId.Appearance = Appearance6
        Me.lblId.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblId.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblId.Location = New System.Drawing.Point(444, 9)
        Me.lblId.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.lblId.Name = "UltraLabel9"
        Me.lblId.Size = New System.Drawing.Size(32, 23)
        Me.lblId.TabIndex = 2
        Me.lblId.Text = "ID:"
        '
        'lblTrackingNumber
        '
        Me.lblTrackingNumber.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance7.TextVAlignAsString = "Middle"
        Me.lblTrackingNumber.Appearance = Appearance7
        Me.lblTrackingNumber.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTrackingNumber.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTrackingNumber.Location = New System.Drawing.Point(4, 3)
        Me.lblTrackingNumber.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.lblTrackingNumber.Name = "lblTrackingNumber"
        Me.lblTrackingNumber.Size = New System.Drawing.Size(92, 26)
        Me.lblTrackingNumber.TabIndex = 30
        Me.lblTrackingNumber.Text = "Tracking #:"
        '
        'txtAssetId
        '
        Me.txtAssetId.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAssetId.Location = New System.Drawing.Point(104, 5)
        Me.txtAssetId.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtAssetId.Name = "txtAssetId"
        Me.txtAssetId.NullText = "Tracking #"
        Me.txtAssetId.Size = New System.Drawing.Size(391, 21)
        Me.txtAssetId.TabIndex = 0
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 150.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.cbProcessCarrierRelationship, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lblTrackingNumber, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.txtAssetId, 1, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(23, 13)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(649, 32)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'cbProcessCarrierRelationship
        '
        Me.cbProcessCarrierRelationship.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbProcessCarrierRelationship.Location = New System.Drawing.Point(502, 0)
        Me.cbProcessCarrierRelationship.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.cbProcessCarrierRelationship.Name = "cbProcessCarrierRelationship"
        Me.cbProcessCarrierRelationship.Size = New System.Drawing.Size(144, 32)
        Me.cbProcessCarrierRelationship.TabIndex = 2
        Me.cbProcessCarrierRelationship.Text = "Process Carrier Relationship"
        '
        'BasicSearchCriteriaControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.Controls.Add(Me.gbDestination)
        Me.Name = "BasicSearchCriteriaControl"
        Me.Size = New System.Drawing.Size(772, 347)
        CType(Me.gbDestination, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbDestination.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.txtOwnerId, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOwnerName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAssetId, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        CType(Me.cbProcessCarrierRelationship, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbDestination As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblName As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtOwnerId As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtOwnerName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblId As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTrackingNumber As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtAssetId As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cbProcessCarrierRelationship As Infragistics.Win.UltraWinEditors.UltraCheckEditor

End Class
