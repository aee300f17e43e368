<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    Private b_toolbarChanging As Boolean
    ''' <summary>
    ''' None of the tool fields from here down to frmSearch is set in InitializeComponent, so each
    ''' holds Nothing until it is assigned, and any member access before then throws a
    ''' NullReferenceException.
    ''' </summary>
    Private windowMenu As Infragistics.Win.UltraWinToolbars.PopupMenuTool
    ''' <summary>
    ''' The eight window tools are StateButtonTools, so each keeps a checked state of its own that a
    ''' click toggles.
    ''' </summary>
    Private itemVarsWindowTool As Infragistics.Win.UltraWinToolbars.StateButtonTool
    Private toDosWindowTool As Infragistics.Win.UltraWinToolbars.StateButtonTool
    Private historyVarsWindowTool As Infragistics.Win.UltraWinToolbars.StateButtonTool
    Private signatureWindowTool As Infragistics.Win.UltraWinToolbars.StateButtonTool
    Private photoWindowTool As Infragistics.Win.UltraWinToolbars.StateButtonTool
    Private attachmentsWindowTool As Infragistics.Win.UltraWinToolbars.StateButtonTool
    Private carriersWindowTool As Infragistics.Win.UltraWinToolbars.StateButtonTool
    Private scanHistoryWindowTool As Infragistics.Win.UltraWinToolbars.StateButtonTool
    Private logOffTool As Infragistics.Win.UltraWinToolbars.ButtonTool
    ''' <summary>
    ''' The print and manifest-report entries are PopupMenuTools, which hold child tools and open a
    ''' menu rather than run a single action.
    ''' </summary>
    Private printSortMenuTool As Infragistics.Win.UltraWinToolbars.PopupMenuTool
    Private printReceiveMenuTool As Infragistics.Win.UltraWinToolbars.PopupMenuTool
    Private printToDoMenuTool As Infragistics.Win.UltraWinToolbars.PopupMenuTool
    Private generateManifestReportMenuTool As Infragistics.Win.UltraWinToolbars.PopupMenuTool
    ''' <summary>
    ''' These are tool Key strings. They must match the keys the tools carry in the toolbars
    ''' manager.
    ''' </summary>
    Private Const TOOL_MANIFEST_REPORT_EXPORT_FORMAT As String = "ManifestReportExportFormatTool"
    ''' <summary>
    ''' The two keys differ only by "ExportFormat", so a lookup by one never returns the tool that
    ''' carries the other.
    ''' </summary>
    Private Const TOOL_MANIFEST_REPORT As String = "ManifestReportTool"
    ''' <summary>
    ''' One edit button and one printer popup menu are declared for each label kind: receive, sort
    ''' and to-do.
    ''' </summary>
    Private editReceiveLabel As Infragistics.Win.UltraWinToolbars.ButtonTool
    Private editSortLabel As Infragistics.Win.UltraWinToolbars.ButtonTool
    Private editToDoLabel As Infragistics.Win.UltraWinToolbars.ButtonTool
    Private receiveLabelPrinters As Infragistics.Win.UltraWinToolbars.PopupMenuTool
    Private sortLabelPrinters As Infragistics.Win.UltraWinToolbars.PopupMenuTool
    Private toDoLabelPrinters As Infragistics.Win.UltraWinToolbars.PopupMenuTool
    Private _printPreviousLabelsPopupMenu As Infragistics.Win.UltraWinToolbars.PopupMenuTool
    Private _printPreviousManifestTool As Infragistics.Win.UltraWinToolbars.ButtonTool
    Private _printLastLabelTool As Infragistics.Win.UltraWinToolbars.ButtonTool
    Private _saveLayoutsAsPopupTool As Infragistics.Win.UltraWinToolbars.PopupMenuTool
    Private _saveLayoutTool As Infragistics.Win.UltraWinToolbars.ButtonTool
    Private _saveLayoutAsFileTool As Infragistics.Win.UltraWinToolbars.ButtonTool
    Private _saveLayoutToDatabaseTool As Infragistics.Win.UltraWinToolbars.ButtonTool
    Private _resetLayoutTool As Infragistics.Win.UltraWinToolbars.ButtonTool
    Private _manageLayoutsTool As Infragistics.Win.UltraWinToolbars.ButtonTool
    Private _selectedLayoutTool As Infragistics.Win.UltraWinToolbars.PopupMenuTool
    Private receiveButtonTool As Infragistics.Win.UltraWinToolbars.StateButtonTool
    Private sortButtonTool As Infragistics.Win.UltraWinToolbars.StateButtonTool
    Private toDoButtonTool As Infragistics.Win.UltraWinToolbars.StateButtonTool
    ''' <summary>
    ''' sortModeSingleTool and singleSortButton, and likewise sortModeMultiTool and multiSortButton,
    ''' are distinct fields of the same type. Assigning one field of a pair leaves the other
    ''' Nothing.
    ''' </summary>
    Private sortModeSingleTool As Infragistics.Win.UltraWinToolbars.StateButtonTool
    Private sortModeMultiTool As Infragistics.Win.UltraWinToolbars.StateButtonTool
    Private singleSortButton As Infragistics.Win.UltraWinToolbars.StateButtonTool
    Private multiSortButton As Infragistics.Win.UltraWinToolbars.StateButtonTool
    Private searchButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool
    Private printRecipientLabels As Infragistics.Win.UltraWinToolbars.ButtonTool
    ''' <summary>
    ''' mainMenuBar is a whole UltraToolbar rather than a tool. The six menu fields after it are
    ''' PopupMenuTools.
    ''' </summary>
    Private mainMenuBar As Infragistics.Win.UltraWinToolbars.UltraToolbar
    Private fileMenu As Infragistics.Win.UltraWinToolbars.PopupMenuTool
    Private optionsMenu As Infragistics.Win.UltraWinToolbars.PopupMenuTool
    Private commandMenu As Infragistics.Win.UltraWinToolbars.PopupMenuTool
    Private toolsMenu As Infragistics.Win.UltraWinToolbars.PopupMenuTool
    Private layoutsMenu As Infragistics.Win.UltraWinToolbars.PopupMenuTool
    Private helpMenu As Infragistics.Win.UltraWinToolbars.PopupMenuTool
    Private elvetixScreensToolbar As Infragistics.Win.UltraWinToolbars.UltraToolbar
    Private screenDesignerTool As Infragistics.Win.UltraWinToolbars.ButtonTool
    Private toggleFullScreenModeTool As Infragistics.Win.UltraWinToolbars.StateButtonTool
    ''' <summary>
    ''' The search dialog is held in a field, so a single instance can outlive the call that opens
    ''' it. It is Nothing until it is created.
    ''' </summary>
    Private frmSearch As UI.SearchDialog2

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Errors from CleanupResources are swallowed so that the component container and the base
        ' form are still disposed afterwards.
        Try
            ' This call sits outside the disposing check, so it runs on both the Dispose and
            ' finalizer paths. It also runs before components.Dispose, so the toolbar manager,
            ' print form and message box manager have not yet been disposed while it runs.
            Me.CleanupResources()
        Catch ex As Exception

            ' Ok, we widn't clean up but we can't do anything about it
            ' so its ok since we are quitting anyways
        End Try

        ' This Try is separate from the one above, so a failure in CleanupResources cannot skip
        ' it.
        Try
            ' Managed components are released only on an explicit Dispose. On the finalizer path
            ' (disposing False) they may already be gone.
            If disposing Then
                ' components is created in InitializeComponent, so it is Nothing if that call
                ' never ran.
                If Not (components Is Nothing) Then
                    ' This releases the three components built with Me.components: the toolbar
                    ' manager, the print form and the message box manager. The panels and status
                    ' bar are controls, and the base form disposes them through its Controls
                    ' collection.
                    components.Dispose()
                End If
            End If
        Finally
            ' This sits in Finally so the base form is disposed even when components.Dispose
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' This panel is added to the client area before the dock areas and status bar. That puts it
    ''' first in the control collection, so it is docked last and Fill takes only the space they
    ''' leave.
    ''' </summary>
    Friend WithEvents MainForm_Fill_Panel As System.Windows.Forms.Panel
    ''' <summary>
    ''' The manager docks toolbars inside pnlMainFormClientArea.ClientArea, not the form. The four
    ''' dock areas therefore live in that panel and point back to this manager.
    ''' </summary>
    Friend WithEvents ElvetixToolbarManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    ''' <summary>
    ''' This is built with the components container, so components.Dispose releases it.
    ''' </summary>
    Friend WithEvents ElvetixPrintForm As TMGDevelopment.Windows.Forms.PrintForm
    ''' <summary>
    ''' ContainingControl is this form, so its message boxes are owned by the main window.
    ''' </summary>
    Friend WithEvents UltraMessageBoxManager1 As Infragistics.Win.UltraMessageBox.UltraMessageBoxManager
    ''' <summary>
    ''' Panels are identified by Key ("SystemDate", "SortType", "Station", "Profile", "User",
    ''' "Version", "License"). The License panel starts hidden.
    ''' </summary>
    Friend WithEvents ElvetixStatusBar As Infragistics.Win.UltraWinStatusBar.UltraStatusBar
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim SystemDateStatusBarPanel As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel
        Dim SystemTimeStatusBarPanel As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel
        Dim SortTypeStatusPanel As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel
        Dim StationStatusPanel As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel
        Dim ProfileStatusPanel As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel
        Dim UserStatusPanel As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel
        Dim FillerStatusPanel As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel
        Dim VersionStatusPanel As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel
        Dim LicenseStatusPanel As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel
        Me.MainForm_Fill_Panel = New System.Windows.Forms.Panel
        Me.ElvetixToolbarManager = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me.pnlMainFormClientArea = New Infragistics.Win.Misc.UltraPanel
        Me._ClientArea_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._ClientArea_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._ClientArea_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.ElvetixStatusBar = New Infragistics.Win.UltraWinStatusBar.UltraStatusBar
        Me._ClientArea_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.ElvetixPrintForm = New TMGDevelopment.Windows.Forms.PrintForm(Me.components)
        Me.UltraMessageBoxManager1 = New Infragistics.Win.UltraMessageBox.UltraMessageBoxManager(Me.components)
        CType(Me.ElvetixToolbarManager, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMainFormClientArea.ClientArea.SuspendLayout()
        Me.pnlMainFormClientArea.SuspendLayout()
        CType(Me.ElvetixStatusBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MainForm_Fill_Panel
        '
        Me.MainForm_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.MainForm_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainForm_Fill_Panel.Location = New System.Drawing.Point(0, 0)
        Me.MainForm_Fill_Panel.Name = "MainForm_Fill_Panel"
        Me.MainForm_Fill_Panel.Size = New System.Drawing.Size(1120, 714)
        Me.MainForm_Fill_Panel.TabIndex = 0
        '
        'ElvetixToolbarManager
        '
        Me.ElvetixToolbarManager.AlwaysShowMenusExpanded = Infragistics.Win.DefaultableBoolean.[False]
        Me.ElvetixToolbarManager.DesignerFlags = 1
        Me.ElvetixToolbarManager.DockWithinContainer = Me.pnlMainFormClientArea.ClientArea
        Me.ElvetixToolbarManager.LockToolbars = True
        Me.ElvetixToolbarManager.Office2007UICompatibility = False
        Me.ElvetixToolbarManager.RuntimeCustomizationOptions = CType(12, Infragistics.Win.UltraWinToolbars.RuntimeCustomizationOptions)
        Me.ElvetixToolbarManager.ShowFullMenusDelay = 500
        Me.ElvetixToolbarManager.ShowQuickCustomizeButton = False
        Me.ElvetixToolbarManager.ShowShortcutsInToolTips = True
        Me.ElvetixToolbarManager.UseLargeImagesOnMenu = True
        Me.ElvetixToolbarManager.UseLargeImagesOnToolbar = True
        '
        'pnlMainFormClientArea.ClientArea
        '
        Me.pnlMainFormClientArea.ClientArea.Controls.Add(Me.MainForm_Fill_Panel)
        Me.pnlMainFormClientArea.ClientArea.Controls.Add(Me._ClientArea_Toolbars_Dock_Area_Left)
        Me.pnlMainFormClientArea.ClientArea.Controls.Add(Me._ClientArea_Toolbars_Dock_Area_Right)
        Me.pnlMainFormClientArea.ClientArea.Controls.Add(Me._ClientArea_Toolbars_Dock_Area_Bottom)
        Me.pnlMainFormClientArea.ClientArea.Controls.Add(Me.ElvetixStatusBar)
        Me.pnlMainFormClientArea.ClientArea.Controls.Add(Me._ClientArea_Toolbars_Dock_Area_Top)
        Me.pnlMainFormClientArea.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMainFormClientArea.Location = New System.Drawing.Point(0, 0)
        Me.pnlMainFormClientArea.Name = "pnlMainFormClientArea"
        Me.pnlMainFormClientArea.Size = New System.Drawing.Size(1120, 738)
        Me.pnlMainFormClientArea.TabIndex = 7
        '
        '_ClientArea_Toolbars_Dock_Area_Left
        '
        Me._ClientArea_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ClientArea_Toolbars_Dock_Area_Left.BackColor = System.Drawing.SystemColors.Control
        Me._ClientArea_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._ClientArea_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ClientArea_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 0)
        Me._ClientArea_Toolbars_Dock_Area_Left.Name = "_ClientArea_Toolbars_Dock_Area_Left"
        Me._ClientArea_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 714)
        Me._ClientArea_Toolbars_Dock_Area_Left.ToolbarsManager = Me.ElvetixToolbarManager
        '
        '_ClientArea_Toolbars_Dock_Area_Right
        '
        Me._ClientArea_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ClientArea_Toolbars_Dock_Area_Right.BackColor = System.Drawing.SystemColors.Control
        Me._ClientArea_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._ClientArea_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ClientArea_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(1120, 0)
        Me._ClientArea_Toolbars_Dock_Area_Right.Name = "_ClientArea_Toolbars_Dock_Area_Right"
        Me._ClientArea_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 714)
        Me._ClientArea_Toolbars_Dock_Area_Right.ToolbarsManager = Me.ElvetixToolbarManager
        '
        '_ClientArea_Toolbars_Dock_Area_Bottom
        '
        Me._ClientArea_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ClientArea_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.SystemColors.Control
        Me._ClientArea_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._ClientArea_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ClientArea_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 714)
        Me._ClientArea_Toolbars_Dock_Area_Bottom.Name = "_ClientArea_Toolbars_Dock_Area_Bottom"
        Me._ClientArea_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(1120, 0)
        Me._ClientArea_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.ElvetixToolbarManager
        '
        'ElvetixStatusBar
        '
        Me.ElvetixStatusBar.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ElvetixStatusBar.Location = New System.Drawing.Point(0, 714)
        Me.ElvetixStatusBar.Name = "ElvetixStatusBar"
        SystemDateStatusBarPanel.DateTimeFormat = "dddd MMMM dd, yyyy"
        SystemDateStatusBarPanel.Key = "SystemDate"
        SystemDateStatusBarPanel.SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Automatic
        SystemDateStatusBarPanel.Style = CType(5, Infragistics.Win.UltraWinStatusBar.PanelStyle)
        SystemDateStatusBarPanel.Width = 200
        SystemTimeStatusBarPanel.DateTimeFormat = "HH:mm"
        SystemTimeStatusBarPanel.Key = "SystemTime"
        SystemTimeStatusBarPanel.Style = CType(12, Infragistics.Win.UltraWinStatusBar.PanelStyle)
        SortTypeStatusPanel.Key = "SortType"
        SortTypeStatusPanel.Text = "Sort Type:"
        SortTypeStatusPanel.Width = 125
        StationStatusPanel.Key = "Station"
        StationStatusPanel.SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Automatic
        StationStatusPanel.Text = "Station:  "
        ProfileStatusPanel.Key = "Profile"
        ProfileStatusPanel.SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Automatic
        ProfileStatusPanel.Text = "Profile:  "
        UserStatusPanel.Key = "User"
        UserStatusPanel.SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Automatic
        UserStatusPanel.Text = "User:  "
        FillerStatusPanel.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        FillerStatusPanel.Key = "Filler"
        FillerStatusPanel.SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Spring
        VersionStatusPanel.Key = "Version"
        VersionStatusPanel.SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Automatic
        VersionStatusPanel.Text = "0.0.0.0"
        LicenseStatusPanel.Key = "License"
        LicenseStatusPanel.SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Automatic
        LicenseStatusPanel.Text = "EVALUATION LICENSE"
        LicenseStatusPanel.Visible = False
        Me.ElvetixStatusBar.Panels.AddRange(New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel() {SystemDateStatusBarPanel, SystemTimeStatusBarPanel, SortTypeStatusPanel, StationStatusPanel, ProfileStatusPanel, UserStatusPanel, FillerStatusPanel, VersionStatusPanel, LicenseStatusPanel})
        Me.ElvetixStatusBar.Size = New System.Drawing.Size(1120, 24)
        Me.ElvetixStatusBar.SizeGripVisible = Infragistics.Win.DefaultableBoolean.[False]
        Me.ElvetixStatusBar.SetStatusBarText(Me.ElvetixStatusBar, "Mouse Over Controls to view information.")
        Me.ElvetixStatusBar.TabIndex = 5
        Me.ElvetixStatusBar.Text = "Testing"
        '
        '_ClientArea_Toolbars_Dock_Area_Top
        '
        Me._ClientArea_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ClientArea_Toolbars_Dock_Area_Top.BackColor = System.Drawing.SystemColors.Control
        Me._ClientArea_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._ClientArea_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ClientArea_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._ClientArea_Toolbars_Dock_Area_Top.Name = "_ClientArea_Toolbars_Dock_Area_Top"
        Me._ClientArea_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(1120, 0)
        Me._ClientArea_Toolbars_Dock_Area_Top.ToolbarsManager = Me.ElvetixToolbarManager
        '
        'ElvetixPrintForm
        '
        Me.ElvetixPrintForm.AutoFit = CType(1, TMGDevelopment.Windows.Forms.PageElement)
        Me.ElvetixPrintForm.ShowErrorsOnPrintout = False
        '
        'UltraMessageBoxManager1
        '
        Me.UltraMessageBoxManager1.ContainingControl = Me
        '
        'MainForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 16)
        Me.ClientSize = New System.Drawing.Size(1120, 738)
        Me.Controls.Add(Me.pnlMainFormClientArea)
        Me.Font = New System.Drawing.Font("Arial", 10.25!)
        Me.MinimumSize = New System.Drawing.Size(1120, 738)
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ElriNor"
        CType(Me.ElvetixToolbarManager, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMainFormClientArea.ClientArea.ResumeLayout(False)
        Me.pnlMainFormClientArea.ResumeLayout(False)
        CType(Me.ElvetixStatusBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    ''' <summary>
    ''' Each dock area starts with zero thickness: the left and right areas are 0 wide, and the top
    ''' and bottom areas are 0 high. They grow only when the manager docks toolbars into them.
    ''' </summary>
    Friend WithEvents _ClientArea_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _ClientArea_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    ''' <summary>
    ''' The bottom area and the status bar both sit at y 714. The 738-high client area minus the
    ''' 24-high status bar leaves 714, which is also the height of the fill panel and of the side
    ''' dock areas.
    ''' </summary>
    Friend WithEvents _ClientArea_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _ClientArea_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    ''' <summary>
    ''' This is the only control added directly to the form. Its ClientArea holds the fill panel,
    ''' the four dock areas and the status bar, and because it is docked Fill at 1120 by 738, it
    ''' covers the whole client size.
    ''' </summary>
    Friend WithEvents pnlMainFormClientArea As Infragistics.Win.Misc.UltraPanel
    ''' <summary>
    ''' This is never created or added in InitializeComponent, so it is Nothing until assigned.
    ''' </summary>
    Friend WithEvents ElvetixMainPanel As UI.MainPanel

#End Region
End Class
