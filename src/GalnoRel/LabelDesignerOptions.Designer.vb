<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LabelDesignerOptions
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
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.DesignerGroupBox = New Infragistics.Win.Misc.UltraGroupBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TemplateLabelCheckBox = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.defaultLabelSizeDropDown = New Infragistics.Win.Misc.UltraDropDownButton()
        Me.DefaultLabel = New Infragistics.Win.Misc.UltraLabel()
        CType(Me.DesignerGroupBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DesignerGroupBox.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.TemplateLabelCheckBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DesignerGroupBox
        '
        Me.DesignerGroupBox.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Near
        Me.DesignerGroupBox.Controls.Add(Me.TableLayoutPanel1)
        Me.DesignerGroupBox.Location = New System.Drawing.Point(5, 3)
        Me.DesignerGroupBox.Name = "DesignerGroupBox"
        Me.DesignerGroupBox.Size = New System.Drawing.Size(296, 91)
        Me.DesignerGroupBox.TabIndex = 7
        Me.DesignerGroupBox.Text = "DESIGNER OPTIONS"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 40.34483!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 59.65517!))
        Me.TableLayoutPanel1.Controls.Add(Me.TemplateLabelCheckBox, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.defaultLabelSizeDropDown, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.DefaultLabel, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 16)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(290, 72)
        Me.TableLayoutPanel1.TabIndex = 8
        '
        'TemplateLabelCheckBox
        '
        Me.TemplateLabelCheckBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.SetColumnSpan(Me.TemplateLabelCheckBox, 2)
        Me.TemplateLabelCheckBox.Location = New System.Drawing.Point(3, 39)
        Me.TemplateLabelCheckBox.Name = "TemplateLabelCheckBox"
        Me.TemplateLabelCheckBox.Size = New System.Drawing.Size(284, 30)
        Me.TemplateLabelCheckBox.TabIndex = 9
        Me.TemplateLabelCheckBox.Text = "Load Template Label on Startup"
        '
        'defaultLabelSizeDropDown
        '
        Me.defaultLabelSizeDropDown.Location = New System.Drawing.Point(120, 3)
        Me.defaultLabelSizeDropDown.Name = "defaultLabelSizeDropDown"
        Me.defaultLabelSizeDropDown.Size = New System.Drawing.Size(167, 28)
        Me.defaultLabelSizeDropDown.Style = Infragistics.Win.Misc.SplitButtonDisplayStyle.DropDownButtonOnly
        Me.defaultLabelSizeDropDown.TabIndex = 9
        Me.defaultLabelSizeDropDown.Text = "<width x height>"
        '
        'DefaultLabel
        '
        Me.DefaultLabel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance7.TextVAlignAsString = "Middle"
        Me.DefaultLabel.Appearance = Appearance7
        Me.DefaultLabel.BackColorInternal = System.Drawing.Color.Transparent
        Me.DefaultLabel.Location = New System.Drawing.Point(3, 3)
        Me.DefaultLabel.Name = "DefaultLabel"
        Me.DefaultLabel.Size = New System.Drawing.Size(111, 30)
        Me.DefaultLabel.TabIndex = 0
        Me.DefaultLabel.Text = "Default Label Size:"
        '
        'LabelDesignerOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.DesignerGroupBox)
        Me.Name = "LabelDesignerOptions"
        Me.Size = New System.Drawing.Size(304, 366)
        CType(Me.DesignerGroupBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DesignerGroupBox.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.TemplateLabelCheckBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DesignerGroupBox As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents TemplateLabelCheckBox As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents DefaultLabel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents defaultLabelSizeDropDown As Infragistics.Win.Misc.UltraDropDownButton
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel

End Class
