<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainPanel
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                CleanupResources()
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

    Friend WithEvents MainPanel_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents WindowDockingArea4 As Infragistics.Win.UltraWinDock.WindowDockingArea
    Friend WithEvents StatusLabel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents AssetLabel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents StatusComboBox As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents AssetTextBox As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents StatusPickPanel As Global.ElriNor.Core.PickPanel
    Friend WithEvents AssetPickPanel As Global.ElriNor.Core.PickPanel
    Friend WithEvents SubmitButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ClearAllButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ReceiveSortControlPanel As ReceiveSortControl
    Friend WithEvents MainPanelDockManager As Infragistics.Win.UltraWinDock.UltraDockManager
    Friend WithEvents WindowDockingArea7 As Infragistics.Win.UltraWinDock.WindowDockingArea
    Friend WithEvents _MainPanelUnpinnedTabAreaLeft As Infragistics.Win.UltraWinDock.UnpinnedTabArea
    Friend WithEvents _MainPanelUnpinnedTabAreaTop As Infragistics.Win.UltraWinDock.UnpinnedTabArea
    Friend WithEvents _MainPanelUnpinnedTabAreaBottom As Infragistics.Win.UltraWinDock.UnpinnedTabArea
    Friend WithEvents _MainPanelUnpinnedTabAreaRight As Infragistics.Win.UltraWinDock.UnpinnedTabArea
    Friend WithEvents _MainPanelAutoHideControl As Infragistics.Win.UltraWinDock.AutoHideControl
    Friend WithEvents MainPanelToolbarsManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _MainPanel_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _MainPanel_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _MainPanel_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _MainPanel_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents MultiplePanel As MultiplesControl
    Friend WithEvents ParentIdControl1 As ParentIdControl
    Friend WithEvents CustomCarrierControl1 As CustomCarrierControl
    Friend WithEvents CurrentIdControl1 As CurrentIdControl
    Friend WithEvents ctlHistoryVars As Global.ElriNor.UI.Note
    Friend WithEvents assetFilesControl As AssetFilesControl
    Private itemVarsControl As System.Windows.Forms.Panel
    Private toDoControl As ToDoControl
    Private pnlItemVars As System.Windows.Forms.Panel
    Private itemVarsDockableControlPane As Infragistics.Win.UltraWinDock.DockableControlPane
    Private historyVarsDockableControlPane As Infragistics.Win.UltraWinDock.DockableControlPane
    Private todoDockableControlPane As Infragistics.Win.UltraWinDock.DockableControlPane
    Private flagsDockableControlPane As Infragistics.Win.UltraWinDock.DockableControlPane
    Private filesDockableControlPane As Infragistics.Win.UltraWinDock.DockableControlPane
    Private scanHistoryDockableControlPane As Infragistics.Win.UltraWinDock.DockableControlPane
    Private _itemVarApplyToAllControl As Infragistics.Win.UltraWinToolbars.StateButtonTool
    Private _itemVarLookupEnabledControl As Infragistics.Win.UltraWinToolbars.StateButtonTool
    Friend WithEvents Flags As FlagControl

    Friend WithEvents AssetHistoryControlPanel As ScanHistoryControl

End Class
