<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ReportSelector
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    Friend WithEvents ProcessReportsButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents CloseButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ReportGrid As Infragistics.Win.UltraWinGrid.UltraGrid

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.ProcessReportsButton = New Infragistics.Win.Misc.UltraButton()
        Me.CloseButton = New Infragistics.Win.Misc.UltraButton()
        Me.ReportGrid = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.lblSelectReport = New Infragistics.Win.Misc.UltraLabel()
        Me.pnlFull = New Infragistics.Win.Misc.UltraPanel()
        CType(Me.ReportGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFull.ClientArea.SuspendLayout()
        Me.pnlFull.SuspendLayout()
        Me.SuspendLayout()
        '
        'ProcessReportsButton
        '
        Me.ProcessReportsButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProcessReportsButton.Location = New System.Drawing.Point(358, 340)
        Me.ProcessReportsButton.Name = "ProcessReportsButton"
        Me.ProcessReportsButton.Size = New System.Drawing.Size(99, 23)
        Me.ProcessReportsButton.TabIndex = 1
        Me.ProcessReportsButton.Text = "Run Report"
        '
        'CloseButton
        '
        Me.CloseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseButton.Location = New System.Drawing.Point(463, 340)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(92, 23)
        Me.CloseButton.TabIndex = 6
        Me.CloseButton.Text = "&Close"
        '
        'ReportGrid
        '
        Me.ReportGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ReportGrid.Location = New System.Drawing.Point(3, 32)
        Me.ReportGrid.Name = "ReportGrid"
        Me.ReportGrid.Size = New System.Drawing.Size(552, 303)
        Me.ReportGrid.TabIndex = 0
        '
        'lblSelectReport
        '
        Appearance5.FontData.BoldAsString = "True"
        Appearance5.TextVAlignAsString = "Middle"
        Me.lblSelectReport.Appearance = Appearance5
        Me.lblSelectReport.Location = New System.Drawing.Point(3, 3)
        Me.lblSelectReport.Name = "UltraLabel1"
        Me.lblSelectReport.Size = New System.Drawing.Size(338, 23)
        Me.lblSelectReport.TabIndex = 7
        Me.lblSelectReport.Text = "Select Report to Run..."
        '
        'pnlFull
        '
        '
        'pnlFull.ClientArea
        '
        Me.pnlFull.ClientArea.Controls.Add(Me.lblSelectReport)
        Me.pnlFull.ClientArea.Controls.Add(Me.CloseButton)
        Me.pnlFull.ClientArea.Controls.Add(Me.ReportGrid)
        Me.pnlFull.ClientArea.Controls.Add(Me.ProcessReportsButton)
        Me.pnlFull.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFull.Location = New System.Drawing.Point(0, 0)
        Me.pnlFull.Name = "pnlFull"
        Me.pnlFull.Size = New System.Drawing.Size(558, 366)
        Me.pnlFull.TabIndex = 8
        '
        'ReportSelector
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(558, 366)
        Me.Controls.Add(Me.pnlFull)
        Me.Name = "ReportSelector"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Reports"
        CType(Me.ReportGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFull.ClientArea.ResumeLayout(False)
        Me.pnlFull.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlFull As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents lblSelectReport As Infragistics.Win.Misc.UltraLabel
End Class
