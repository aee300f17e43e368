<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class LabelSelectionControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(disposing As Boolean)

        Try
            If disposing Then
                Try
                    If _hshLabelPreviewCache IsNot Nothing Then
                        For Each cacheEntry In _hshLabelPreviewCache
                            cacheEntry.Value.Dispose()
                        Next
                        _hshLabelPreviewCache.Clear()
                    End If
                Catch ex As Exception

                Finally
                    _hshLabelPreviewCache = Nothing
                End Try

            End If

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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.PreviewGroupBox = New Infragistics.Win.Misc.UltraGroupBox()
        Me.PreviewGroupBoxPanel = New Infragistics.Win.Misc.UltraExpandableGroupBoxPanel()
        Me.LabelPreviewBox = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.LabelListGrid = New Infragistics.Win.UltraWinGrid.UltraGrid()
        CType(Me.PreviewGroupBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PreviewGroupBox.SuspendLayout()
        Me.PreviewGroupBoxPanel.SuspendLayout()
        CType(Me.LabelListGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PreviewGroupBox
        '
        Me.PreviewGroupBox.Controls.Add(Me.PreviewGroupBoxPanel)
        Me.PreviewGroupBox.Location = New System.Drawing.Point(405, 2)
        Me.PreviewGroupBox.Name = "PreviewGroupBox"
        Me.PreviewGroupBox.Size = New System.Drawing.Size(154, 154)
        Me.PreviewGroupBox.TabIndex = 5
        Me.PreviewGroupBox.Text = "PREVIEW"
        '
        'PreviewGroupBoxPanel
        '
        Me.PreviewGroupBoxPanel.Controls.Add(Me.LabelPreviewBox)
        Me.PreviewGroupBoxPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PreviewGroupBoxPanel.Location = New System.Drawing.Point(3, 16)
        Me.PreviewGroupBoxPanel.Name = "PreviewGroupBoxPanel"
        Me.PreviewGroupBoxPanel.Size = New System.Drawing.Size(148, 135)
        Me.PreviewGroupBoxPanel.TabIndex = 0
        '
        'LabelPreviewBox
        '
        Me.LabelPreviewBox.BorderShadowColor = System.Drawing.Color.Empty
        Me.LabelPreviewBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelPreviewBox.Location = New System.Drawing.Point(0, 0)
        Me.LabelPreviewBox.Name = "LabelPreviewBox"
        Me.LabelPreviewBox.Size = New System.Drawing.Size(148, 135)
        Me.LabelPreviewBox.TabIndex = 10
        '
        'LabelListGrid
        '
        Me.LabelListGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelListGrid.Location = New System.Drawing.Point(0, 0)
        Me.LabelListGrid.Name = "LabelListGrid"
        Me.LabelListGrid.Size = New System.Drawing.Size(392, 156)
        Me.LabelListGrid.TabIndex = 4
        '
        'LabelSelectionControl
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.PreviewGroupBox)
        Me.Controls.Add(Me.LabelListGrid)
        Me.Name = "LabelSelectionControl"
        Me.Size = New System.Drawing.Size(570, 158)
        CType(Me.PreviewGroupBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PreviewGroupBox.ResumeLayout(False)
        Me.PreviewGroupBoxPanel.ResumeLayout(False)
        CType(Me.LabelListGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PreviewGroupBox As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents PreviewGroupBoxPanel As Infragistics.Win.Misc.UltraExpandableGroupBoxPanel
    Friend WithEvents LabelPreviewBox As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents LabelListGrid As Infragistics.Win.UltraWinGrid.UltraGrid

End Class
