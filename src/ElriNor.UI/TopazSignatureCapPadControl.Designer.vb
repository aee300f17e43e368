#Region " Using directives "
Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports System.Windows.Forms
#End Region

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TopazSignatureCapPadControl
	Inherits System.Windows.Forms.UserControl

	Private components As System.ComponentModel.IContainer
	Friend WithEvents SignatureCapturePad As Topaz.SigPlusNET
	Friend WithEvents SignaturePanel As System.Windows.Forms.Panel
	Friend WithEvents SignatureCaptureControl_Fill_Panel As System.Windows.Forms.Panel

	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			CleanupResources()

			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()

		Me.components = New System.ComponentModel.Container()
		Dim SignatureCaptureContextMenu As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("SignatureCaptureContextMenu")
		Dim Reset As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Reset")
		Dim StateButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Clear")
		Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Reset")
		Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Clear")
		
		Me.btnErase = New Infragistics.Win.Misc.UltraButton
		Me.SignaturePanel = New System.Windows.Forms.Panel
		Me.SignatureCapturePad = New Topaz.SigPlusNET(true)
		Me.SignatureCaptureControl_Fill_Panel = New System.Windows.Forms.Panel
		Me._SignatureCaptureControl_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
		Me.SignatureToolbarManager = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
		Me._SignatureCaptureControl_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
		Me._SignatureCaptureControl_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
		Me._SignatureCaptureControl_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
		Me.SignaturePanel.SuspendLayout
		Me.SignatureCaptureControl_Fill_Panel.SuspendLayout
		CType(Me.SignatureToolbarManager,System.ComponentModel.ISupportInitialize).BeginInit
		Me.SuspendLayout
		'
		'btnErase
		'
		Me.btnErase.Location = New System.Drawing.Point(208, 4)
		Me.btnErase.Name = "btnErase"
		Me.btnErase.Size = New System.Drawing.Size(24, 23)
		Me.btnErase.TabIndex = 1
		'
		'SignaturePanel
		'
		Me.SignaturePanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.SignaturePanel.Controls.Add(Me.SignatureCapturePad)
		Me.SignaturePanel.Location = New System.Drawing.Point(4, 4)
		Me.SignaturePanel.Name = "SignaturePanel"
		Me.SignaturePanel.Size = New System.Drawing.Size(202, 102)
		Me.SignaturePanel.TabIndex = 2
		'
		'SignatureCapturePad
		'
		Me.SignatureCapturePad.BackColor = System.Drawing.Color.White
		Me.SignatureCapturePad.Dock = System.Windows.Forms.DockStyle.Fill
		Me.SignatureCapturePad.ForeColor = System.Drawing.Color.Black
		Me.SignatureCapturePad.Location = New System.Drawing.Point(0, 0)
		Me.SignatureCapturePad.Name = "SignatureCapturePad"
		Me.SignatureCapturePad.Size = New System.Drawing.Size(200, 100)
		Me.SignatureCapturePad.TabIndex = 0
		Me.SignatureCapturePad.Text = "SignatureCapture"
		'
		'SignatureCaptureControl_Fill_Panel
		'
		Me.SignatureCaptureControl_Fill_Panel.Controls.Add(Me.SignaturePanel)
		Me.SignatureCaptureControl_Fill_Panel.Controls.Add(Me.btnErase)
		Me.SignatureCaptureControl_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
		Me.SignatureCaptureControl_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
		Me.SignatureCaptureControl_Fill_Panel.Location = New System.Drawing.Point(0, 0)
		Me.SignatureCaptureControl_Fill_Panel.Name = "SignatureCaptureControl_Fill_Panel"
		Me.SignatureCaptureControl_Fill_Panel.Size = New System.Drawing.Size(236, 110)
		Me.SignatureCaptureControl_Fill_Panel.TabIndex = 0
		'
		'_SignatureCaptureControl_Toolbars_Dock_Area_Left
		'
		Me._SignatureCaptureControl_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
		Me._SignatureCaptureControl_Toolbars_Dock_Area_Left.BackColor = System.Drawing.SystemColors.Control
		Me._SignatureCaptureControl_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
		Me._SignatureCaptureControl_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
		Me._SignatureCaptureControl_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 0)
		Me._SignatureCaptureControl_Toolbars_Dock_Area_Left.Name = "_SignatureCaptureControl_Toolbars_Dock_Area_Left"
		Me._SignatureCaptureControl_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 110)
		Me._SignatureCaptureControl_Toolbars_Dock_Area_Left.ToolbarsManager = Me.SignatureToolbarManager
		'
		'SignatureToolbarManager
		'
		Me.SignatureToolbarManager.DesignerFlags = 1
		Me.SignatureToolbarManager.DockWithinContainer = Me
		Me.SignatureToolbarManager.SettingsKey = ""
		Me.SignatureToolbarManager.ShowFullMenusDelay = 500
		SignatureCaptureContextMenu.SharedPropsInternal.Caption = "SignatureCaptureContextMenu"
		SignatureCaptureContextMenu.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {Reset, StateButtonTool1})
		ButtonTool1.SharedPropsInternal.Caption = "Reset Signature Pad"
		ButtonTool2.SharedPropsInternal.Caption = "Clear Signature Pad"
		Me.SignatureToolbarManager.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {SignatureCaptureContextMenu, ButtonTool1, ButtonTool2})
		'
		'_SignatureCaptureControl_Toolbars_Dock_Area_Right
		'
		Me._SignatureCaptureControl_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
		Me._SignatureCaptureControl_Toolbars_Dock_Area_Right.BackColor = System.Drawing.SystemColors.Control
		Me._SignatureCaptureControl_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
		Me._SignatureCaptureControl_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
		Me._SignatureCaptureControl_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(236, 0)
		Me._SignatureCaptureControl_Toolbars_Dock_Area_Right.Name = "_SignatureCaptureControl_Toolbars_Dock_Area_Right"
		Me._SignatureCaptureControl_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 110)
		Me._SignatureCaptureControl_Toolbars_Dock_Area_Right.ToolbarsManager = Me.SignatureToolbarManager
		'
		'_SignatureCaptureControl_Toolbars_Dock_Area_Top
		'
		Me._SignatureCaptureControl_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
		Me._SignatureCaptureControl_Toolbars_Dock_Area_Top.BackColor = System.Drawing.SystemColors.Control
		Me._SignatureCaptureControl_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
		Me._SignatureCaptureControl_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
		Me._SignatureCaptureControl_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
		Me._SignatureCaptureControl_Toolbars_Dock_Area_Top.Name = "_SignatureCaptureControl_Toolbars_Dock_Area_Top"
		Me._SignatureCaptureControl_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(236, 0)
		Me._SignatureCaptureControl_Toolbars_Dock_Area_Top.ToolbarsManager = Me.SignatureToolbarManager
		'
		'_SignatureCaptureControl_Toolbars_Dock_Area_Bottom
		'
		Me._SignatureCaptureControl_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
		Me._SignatureCaptureControl_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.SystemColors.Control
		Me._SignatureCaptureControl_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
		Me._SignatureCaptureControl_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
		Me._SignatureCaptureControl_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 110)
		Me._SignatureCaptureControl_Toolbars_Dock_Area_Bottom.Name = "_SignatureCaptureControl_Toolbars_Dock_Area_Bottom"
		Me._SignatureCaptureControl_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(236, 0)
		Me._SignatureCaptureControl_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.SignatureToolbarManager
		Me.SignatureToolbarManager.SetContextMenuUltra(Me, "SignatureCaptureContextMenu")
		'
		'SignatureCapPadControl
		'
		Me.Controls.Add(Me.SignatureCaptureControl_Fill_Panel)
		Me.Controls.Add(Me._SignatureCaptureControl_Toolbars_Dock_Area_Left)
		Me.Controls.Add(Me._SignatureCaptureControl_Toolbars_Dock_Area_Right)
		Me.Controls.Add(Me._SignatureCaptureControl_Toolbars_Dock_Area_Bottom)
		Me.Controls.Add(Me._SignatureCaptureControl_Toolbars_Dock_Area_Top)
		Me.Font = New System.Drawing.Font("Arial", 8.25!)
		Me.Name = "SignatureCapPadControl"
		Me.Size = New System.Drawing.Size(236, 110)
		Me.SignaturePanel.ResumeLayout(false)
		Me.SignatureCaptureControl_Fill_Panel.ResumeLayout(false)
		CType(Me.SignatureToolbarManager,System.ComponentModel.ISupportInitialize).EndInit
		Me.ResumeLayout(false)

	End Sub

    Private WithEvents btnErase As UltraButton
    Private WithEvents SignatureToolbarManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Private WithEvents _SignatureCaptureControl_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Private WithEvents _SignatureCaptureControl_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Private WithEvents _SignatureCaptureControl_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Private WithEvents _SignatureCaptureControl_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea


End Class
