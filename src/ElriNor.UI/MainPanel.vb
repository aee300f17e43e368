' Declares the fields this part of the partial MainPanel class holds: optional controls and their
' dock panes, toolbar tools, pick and label objects, processing flags, a cached asset list and
' layout references. No logic runs here, and none of the fields has an initializer, so each starts
' at its default (Nothing or False) until it is assigned.
Imports TalriTia.Windows.Api
Imports ElriNor.UI.Signature
Imports Infragistics.Win.UltraWinToolbars
Imports GalnoRel
Imports System.Windows.Forms
Imports Elvetix.Core
Imports TalriTia.Core
Imports Elvetix.Desktop.Core
Imports System.Data.SqlClient
Imports Elvetix.Resources.Core
Imports ElriNor.DataModels
Imports Elvetix.Wcf.Client
Imports Elvetix.Desktop.WebClient
Imports Elvetix.Core.Win.UI
Imports Elvetix.Contracts
Imports ElriNor.CSharp
Imports System.Deployment.Application
Imports Elvetix.Labels.WinForms.Designer
Imports Elvetix.Labels.Core
Imports TalriTia.Win
Imports Infragistics.Win.UltraWinPrintPreviewDialog
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Documents.Excel
Imports SigPlusNET
Imports Infragistics.Shared
Imports TalriTia.Camera
Imports TalriTia.Camera.Win
Imports TalriTia.Windows.Win32_Constants
Imports Elvetix.Reports.Win.UI
Imports System.Linq.Expressions
Imports ElriNor.Core

Partial Public Class MainPanel
#Region "Optional Control Variables"
    Friend ctlSigCapture As Control
    Friend sigCapControl As ISigCapControl
    Friend sigCapDockableControlPane As Infragistics.Win.UltraWinDock.DockableControlPane
    Friend snapshotDockableControlPane As Infragistics.Win.UltraWinDock.DockableControlPane
    Friend carrierDockableControlPane As Infragistics.Win.UltraWinDock.DockableControlPane
    ''' <summary>
    ''' Keyed by Integer. The dictionary is not created here, so it stays Nothing until it is
    ''' assigned.
    ''' </summary>
    Private _hshItemVarControls As Dictionary(Of Integer, ItemVarControl)
    Private assetBoxContextMenu As PopupMenuTool
    Private genUniqueAssetIdTool As ButtonTool
    Private pc As Global.ElriNor.Core.PickControl
    Private pickControls As List(Of Control)
    Private recDataSet As DataSet
    Private LabelMaker As Elvetix.Labels.ElvetixSilentDesigner
    ''' <summary>
    ''' These three flags are Public, so code outside MainPanel can read or set them. Each starts
    ''' False.
    ''' </summary>
    Public m_ProcessLabels As Boolean
    Public m_ProcessReceiveLabels As Boolean
    Public m_ProcessReports As Boolean
    Private s_SubmitShortcutKey As String
    ''' <summary>
    ''' Each cached entry is a Dictionary of String to Object, so a value read from an entry must be
    ''' cast to its real type before use.
    ''' </summary>
    Private lsPrintingAssetCache As List(Of Dictionary(Of String, Object))
#End Region

#Region "Layout Manager Control References"
    ''' <summary>
    ''' WithEvents lets handlers in the class bind to these controls' events through Handles
    ''' clauses.
    ''' </summary>
    Friend WithEvents lblMode As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents layoutAssetPick As TableLayoutPanel
    Friend WithEvents layoutStatus As TableLayoutPanel
#End Region

    Private bFlagShown As Boolean
    Private _tempAsset As Global.ElriNor.DataModels.Asset
    Private _printPreviousPopupMenu As PopupMenuTool
    Private _printPreviousManifestTool As ButtonTool
    Private _printLastLabelTool As ButtonTool

    Private frmSubmittingManifest As SubmitManifestProgressForm

    Private _prevManifestMode As Elvetix.Contracts.Data.Asset.DesktopClientProcessType

    Private _snapshotControl As SnapshotControlBase

    Private carrierBarChartControl As CarrierBarChartControl

End Class
