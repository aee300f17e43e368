<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SearchOutputControl2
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnAddOutputField = New Infragistics.Win.Misc.UltraButton()
        Me.btnRemoveOutputField = New Infragistics.Win.Misc.UltraButton()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.gridAvailableFields = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.lblInstructions = New Infragistics.Win.Misc.UltraLabel()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.gridOutputFields = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.lblSearchOutputDescription = New Infragistics.Win.Misc.UltraLabel()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        CType(Me.gridAvailableFields, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel4.SuspendLayout()
        CType(Me.gridOutputFields, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel3, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel4, 2, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(728, 550)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 1
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.btnAddOutputField, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btnRemoveOutputField, 0, 1)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(342, 3)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 2
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(44, 544)
        Me.TableLayoutPanel2.TabIndex = 2
        '
        'btnAddOutputField
        '
        Me.btnAddOutputField.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.btnAddOutputField.Location = New System.Drawing.Point(3, 231)
        Me.btnAddOutputField.Name = "btnAddOutputField"
        Me.btnAddOutputField.Size = New System.Drawing.Size(38, 38)
        Me.btnAddOutputField.TabIndex = 0
        '
        'btnRemoveOutputField
        '
        Me.btnRemoveOutputField.Location = New System.Drawing.Point(3, 275)
        Me.btnRemoveOutputField.Name = "btnRemoveOutputField"
        Me.btnRemoveOutputField.Size = New System.Drawing.Size(38, 38)
        Me.btnRemoveOutputField.TabIndex = 1
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel3.ColumnCount = 1
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.gridAvailableFields, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.lblInstructions, 0, 0)
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel3.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 2
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(339, 550)
        Me.TableLayoutPanel3.TabIndex = 3
        '
        'gridAvailableFields
        '
        Me.gridAvailableFields.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gridAvailableFields.Location = New System.Drawing.Point(3, 53)
        Me.gridAvailableFields.Name = "gridAvailableFields"
        Me.gridAvailableFields.Size = New System.Drawing.Size(333, 494)
        Me.gridAvailableFields.TabIndex = 1
        Me.gridAvailableFields.Text = "AVAILABLE FIELDS"
        '
        'lblInstructions
        '
        Me.lblInstructions.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblInstructions.Location = New System.Drawing.Point(3, 3)
        Me.lblInstructions.Name = "UltraLabel1"
        Me.lblInstructions.Size = New System.Drawing.Size(333, 44)
        Me.lblInstructions.TabIndex = 2
        Me.lblInstructions.Text = "Select one or more rows at a time from this list to add them to the 'Output Field" &
    "s'. "
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel4.ColumnCount = 1
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.gridOutputFields, 0, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.lblSearchOutputDescription, 0, 0)
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(389, 0)
        Me.TableLayoutPanel4.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 2
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(339, 550)
        Me.TableLayoutPanel4.TabIndex = 4
        '
        'gridOutputFields
        '
        Me.gridOutputFields.AllowDrop = True
        Me.gridOutputFields.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gridOutputFields.Location = New System.Drawing.Point(3, 53)
        Me.gridOutputFields.Name = "gridOutputFields"
        Me.gridOutputFields.Size = New System.Drawing.Size(333, 494)
        Me.gridOutputFields.TabIndex = 2
        Me.gridOutputFields.Text = "OUTPUT FIELDS"
        '
        'lblSearchOutputDescription
        '
        Me.lblSearchOutputDescription.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSearchOutputDescription.Location = New System.Drawing.Point(3, 3)
        Me.lblSearchOutputDescription.Name = "UltraLabel2"
        Me.lblSearchOutputDescription.Size = New System.Drawing.Size(333, 44)
        Me.lblSearchOutputDescription.TabIndex = 3
        Me.lblSearchOutputDescription.Text = "These are the fields that will be displayed in the search output.  You can reorde" &
    "r than via drag and drop to change the display order."
        '
        'SearchOutputControl2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "SearchOutputControl2"
        Me.Size = New System.Drawing.Size(728, 550)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        CType(Me.gridAvailableFields, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel4.ResumeLayout(False)
        CType(Me.gridOutputFields, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents btnAddOutputField As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnRemoveOutputField As Infragistics.Win.Misc.UltraButton
    Friend WithEvents TableLayoutPanel3 As TableLayoutPanel
    Friend WithEvents gridAvailableFields As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents lblInstructions As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents TableLayoutPanel4 As TableLayoutPanel
    Friend WithEvents gridOutputFields As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents lblSearchOutputDescription As Infragistics.Win.Misc.UltraLabel
End Class
