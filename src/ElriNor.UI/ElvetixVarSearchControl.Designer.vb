<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ElvetixVarSearchControl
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
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.cboVarValue = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.lblVarName = New Infragistics.Win.Misc.UltraLabel()
        Me.cboComparisonType = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.cboVarValue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboComparisonType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 60.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 140.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 40.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.cboVarValue, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblVarName, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cboComparisonType, 1, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(486, 33)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'cboVarValue
        '
        Me.cboVarValue.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboVarValue.Location = New System.Drawing.Point(350, 6)
        Me.cboVarValue.Name = "cboVarValue"
        Me.cboVarValue.Size = New System.Drawing.Size(133, 21)
        Me.cboVarValue.TabIndex = 3
        '
        'lblVarName
        '
        Me.lblVarName.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.TextHAlignAsString = "Right"
        Appearance1.TextVAlignAsString = "Middle"
        Me.lblVarName.Appearance = Appearance1
        Me.lblVarName.Location = New System.Drawing.Point(3, 3)
        Me.lblVarName.Name = "lblVarName"
        Me.lblVarName.Size = New System.Drawing.Size(201, 27)
        Me.lblVarName.TabIndex = 0
        Me.lblVarName.Text = "<varname>"
        '
        'cboComparisonType
        '
        Me.cboComparisonType.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance2.TextHAlignAsString = "Center"
        Me.cboComparisonType.Appearance = Appearance2
        Me.cboComparisonType.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.cboComparisonType.Location = New System.Drawing.Point(210, 6)
        Me.cboComparisonType.Name = "cboComparisonType"
        Me.cboComparisonType.Size = New System.Drawing.Size(134, 21)
        Me.cboComparisonType.TabIndex = 2
        '
        'ElvetixVarSearchControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "ElvetixVarSearchControl"
        Me.Size = New System.Drawing.Size(486, 33)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.cboVarValue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboComparisonType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblVarName As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cboComparisonType As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cboVarValue As Infragistics.Win.UltraWinEditors.UltraComboEditor

End Class
