<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SearchDialog2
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Me.basicTabPage = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.generalTabPage = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.advancedTabPage = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.outputTabPage = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.SearchOutputControl1 = New ElriNor.UI.SearchOutputControl2()
        Me.saveTabPage = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.pnlMain = New Infragistics.Win.Misc.UltraPanel()
        Me.UltraTabControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.pnlBottom = New Infragistics.Win.Misc.UltraPanel()
        Me.SearchOptionsControl1 = New ElriNor.UI.SearchOptionsControl()
        Me.pnlFull = New System.Windows.Forms.Panel()
        Me.outputTabPage.SuspendLayout()
        Me.pnlMain.ClientArea.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabControl1.SuspendLayout()
        Me.pnlBottom.ClientArea.SuspendLayout()
        Me.pnlBottom.SuspendLayout()
        Me.pnlFull.SuspendLayout()
        Me.SuspendLayout()
        '
        'basicTabPage
        '
        Me.basicTabPage.Location = New System.Drawing.Point(67, 1)
        Me.basicTabPage.Name = "basicTabPage"
        Me.basicTabPage.Size = New System.Drawing.Size(870, 592)
        '
        'generalTabPage
        '
        Me.generalTabPage.Location = New System.Drawing.Point(-10000, -10000)
        Me.generalTabPage.Name = "generalTabPage"
        Me.generalTabPage.Size = New System.Drawing.Size(870, 594)
        '
        'advancedTabPage
        '
        Me.advancedTabPage.Location = New System.Drawing.Point(-10000, -10000)
        Me.advancedTabPage.Name = "advancedTabPage"
        Me.advancedTabPage.Size = New System.Drawing.Size(870, 594)
        '
        'outputTabPage
        '
        Me.outputTabPage.Controls.Add(Me.SearchOutputControl1)
        Me.outputTabPage.Location = New System.Drawing.Point(-10000, -10000)
        Me.outputTabPage.Name = "outputTabPage"
        Me.outputTabPage.Size = New System.Drawing.Size(870, 594)
        '
        'SearchOutputControl1
        '
        Me.SearchOutputControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SearchOutputControl1.Location = New System.Drawing.Point(0, 0)
        Me.SearchOutputControl1.Name = "SearchOutputControl1"
        Me.SearchOutputControl1.Size = New System.Drawing.Size(870, 594)
        Me.SearchOutputControl1.TabIndex = 0
        '
        'saveTabPage
        '
        Me.saveTabPage.Location = New System.Drawing.Point(-10000, -10000)
        Me.saveTabPage.Name = "saveTabPage"
        Me.saveTabPage.Size = New System.Drawing.Size(870, 594)
        '
        'pnlMain
        '
        '
        'pnlMain.ClientArea
        '
        Me.pnlMain.ClientArea.Controls.Add(Me.UltraTabControl1)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 0)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(940, 596)
        Me.pnlMain.TabIndex = 0
        '
        'UltraTabControl1
        '
        Me.UltraTabControl1.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.UltraTabControl1.Controls.Add(Me.basicTabPage)
        Me.UltraTabControl1.Controls.Add(Me.generalTabPage)
        Me.UltraTabControl1.Controls.Add(Me.advancedTabPage)
        Me.UltraTabControl1.Controls.Add(Me.outputTabPage)
        Me.UltraTabControl1.Controls.Add(Me.saveTabPage)
        Me.UltraTabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraTabControl1.Location = New System.Drawing.Point(0, 0)
        Me.UltraTabControl1.MinTabWidth = 50
        Me.UltraTabControl1.Name = "UltraTabControl1"
        Me.UltraTabControl1.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.UltraTabControl1.Size = New System.Drawing.Size(940, 596)
        Me.UltraTabControl1.TabIndex = 0
        Me.UltraTabControl1.TabOrientation = Infragistics.Win.UltraWinTabs.TabOrientation.LeftTop
        UltraTab1.Key = "basic"
        UltraTab1.TabPage = Me.basicTabPage
        UltraTab1.Text = "BASIC"
        UltraTab2.Key = "general"
        UltraTab2.TabPage = Me.generalTabPage
        UltraTab2.Text = "GENERAL"
        UltraTab3.Key = "advanced"
        UltraTab3.TabPage = Me.advancedTabPage
        UltraTab3.Text = "ADVANCED"
        UltraTab4.Key = "output"
        UltraTab4.TabPage = Me.outputTabPage
        UltraTab4.Text = "OUTPUT"
        UltraTab5.Key = "save"
        UltraTab5.TabPage = Me.saveTabPage
        UltraTab5.Text = "SAVE/LOAD"
        Me.UltraTabControl1.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3, UltraTab4, UltraTab5})
        Me.UltraTabControl1.TextOrientation = Infragistics.Win.UltraWinTabs.TextOrientation.Horizontal
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(870, 592)
        '
        'pnlBottom
        '
        '
        'pnlBottom.ClientArea
        '
        Me.pnlBottom.ClientArea.Controls.Add(Me.SearchOptionsControl1)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 620)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(940, 116)
        Me.pnlBottom.TabIndex = 1
        '
        'SearchOptionsControl1
        '
        Me.SearchOptionsControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SearchOptionsControl1.Location = New System.Drawing.Point(0, 0)
        Me.SearchOptionsControl1.Name = "SearchOptionsControl1"
        Me.SearchOptionsControl1.Size = New System.Drawing.Size(938, 114)
        Me.SearchOptionsControl1.TabIndex = 0
        '
        'pnlFull
        '
        Me.pnlFull.Controls.Add(Me.pnlMain)
        Me.pnlFull.Controls.Add(Me.pnlBottom)
        Me.pnlFull.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFull.Location = New System.Drawing.Point(0, 0)
        Me.pnlFull.Name = "pnlFull"
        Me.pnlFull.Size = New System.Drawing.Size(940, 712)
        Me.pnlFull.TabIndex = 2
        '
        'SearchDialog2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(940, 760)
        Me.Controls.Add(Me.pnlFull)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.KeyPreview = True
        Me.Name = "SearchDialog2"
        Me.Text = "Search..."
        Me.outputTabPage.ResumeLayout(False)
        Me.pnlMain.ClientArea.ResumeLayout(False)
        Me.pnlMain.ResumeLayout(False)
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabControl1.ResumeLayout(False)
        Me.pnlBottom.ClientArea.ResumeLayout(False)
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlFull.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlMain As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents pnlBottom As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents UltraTabControl1 As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents basicTabPage As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents generalTabPage As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents advancedTabPage As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents outputTabPage As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents saveTabPage As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents SearchOutputControl1 As SearchOutputControl2
    Friend WithEvents pnlFull As Panel
    Friend WithEvents SearchOptionsControl1 As SearchOptionsControl
End Class
