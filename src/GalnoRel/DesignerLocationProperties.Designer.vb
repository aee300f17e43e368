<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DesignerLocationProperties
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

    'Required by the Control Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it
    'using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.neX = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.neY = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.neWidth = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel()
        Me.neHeight = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        CType(Me.neX, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.neY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.neWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.neHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'neX
        '
        Me.neX.AlwaysInEditMode = True
        Me.neX.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.neX.Location = New System.Drawing.Point(53, 5)
        Me.neX.Name = "neX"
        Me.neX.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.neX.Size = New System.Drawing.Size(49, 21)
        Me.neX.TabIndex = 0
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 4
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 55.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 52.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 53.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.UltraLabel2, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.UltraLabel1, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.neX, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.UltraLabel3, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.neY, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.neWidth, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.UltraLabel4, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.neHeight, 3, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(210, 64)
        Me.TableLayoutPanel1.TabIndex = 73
        '
        'UltraLabel2
        '
        Me.UltraLabel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.TextHAlignAsString = "Right"
        Appearance1.TextVAlignAsString = "Middle"
        Me.UltraLabel2.Appearance = Appearance1
        Me.UltraLabel2.Location = New System.Drawing.Point(3, 3)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(44, 25)
        Me.UltraLabel2.TabIndex = 73
        Me.UltraLabel2.Text = "X:"
        '
        'UltraLabel1
        '
        Me.UltraLabel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance2.TextHAlignAsString = "Right"
        Appearance2.TextVAlignAsString = "Middle"
        Me.UltraLabel1.Appearance = Appearance2
        Me.UltraLabel1.Location = New System.Drawing.Point(3, 35)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(44, 25)
        Me.UltraLabel1.TabIndex = 74
        Me.UltraLabel1.Text = "Width:"
        '
        'UltraLabel3
        '
        Me.UltraLabel3.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance3.TextHAlignAsString = "Right"
        Appearance3.TextVAlignAsString = "Middle"
        Me.UltraLabel3.Appearance = Appearance3
        Me.UltraLabel3.Location = New System.Drawing.Point(108, 3)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(46, 25)
        Me.UltraLabel3.TabIndex = 76
        Me.UltraLabel3.Text = "Y:"
        '
        'neY
        '
        Me.neY.AlwaysInEditMode = True
        Me.neY.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.neY.Location = New System.Drawing.Point(160, 5)
        Me.neY.Name = "neY"
        Me.neY.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.neY.Size = New System.Drawing.Size(47, 21)
        Me.neY.TabIndex = 1
        '
        'neWidth
        '
        Me.neWidth.AlwaysInEditMode = True
        Me.neWidth.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.neWidth.Location = New System.Drawing.Point(53, 37)
        Me.neWidth.Name = "neWidth"
        Me.neWidth.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.neWidth.Size = New System.Drawing.Size(49, 21)
        Me.neWidth.TabIndex = 2
        '
        'UltraLabel4
        '
        Me.UltraLabel4.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance4.TextHAlignAsString = "Right"
        Appearance4.TextVAlignAsString = "Middle"
        Me.UltraLabel4.Appearance = Appearance4
        Me.UltraLabel4.Location = New System.Drawing.Point(108, 35)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(46, 25)
        Me.UltraLabel4.TabIndex = 77
        Me.UltraLabel4.Text = "Height:"
        '
        'neHeight
        '
        Me.neHeight.AlwaysInEditMode = True
        Me.neHeight.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.neHeight.Location = New System.Drawing.Point(160, 37)
        Me.neHeight.Name = "neHeight"
        Me.neHeight.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.neHeight.Size = New System.Drawing.Size(47, 21)
        Me.neHeight.TabIndex = 3
        '
        'DesignerLocationProperties
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "DesignerLocationProperties"
        Me.Size = New System.Drawing.Size(210, 64)
        CType(Me.neX, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.neY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.neWidth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.neHeight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents neX As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents neY As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents neWidth As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents neHeight As Infragistics.Win.UltraWinEditors.UltraNumericEditor
End Class
