Imports Elvetix.Contracts.Data.Asset
Imports Elvetix.Contracts.Data.Reports

''' <summary>
''' The settings a manifest adds and submits by; the screens copy them from the client settings
''' before each add or submit.
''' </summary>
Public Class ManifestSettings
    ''' <summary>
    ''' The manifest whose Mode decides which per-screen settings ModeSettings returns. It is read
    ''' on every access, so a change of mode takes effect without copying anything.
    ''' </summary>
    Private ReadOnly _owner As AssetManifest
    ''' <summary>
    ''' Holds one ManifestModeSettings per screen, created on first request by GetModeSettings.
    ''' Entries are never removed, so values written for one screen stay while another screen is in
    ''' use.
    ''' </summary>
    Private ReadOnly _modeSettings As New Dictionary(Of DesktopClientProcessType, ManifestModeSettings)

    Public Sub New(owner As AssetManifest)
        _owner = owner
    End Sub

    Public Property LookupItemVars As Boolean
    Public Property ApplyItemVarsToAllItems As Boolean
    Public Property ProcessExtCarrierRelationship As Boolean
    Public Property DecodePurolator As Boolean
    Public Property MaxAttachmentSize As Long
    Public Property ManifestReportFormat As ReportExportFormatType

    ''' <summary>
    ''' The settings of the screen the manifest is in.
    ''' </summary>
    Public ReadOnly Property ModeSettings As ManifestModeSettings
        Get
            ' A screen that has not been asked for before gets a fresh object holding only default
            ' values.
            Return GetModeSettings(_owner.Mode)
        End Get
    End Property

    Public Function GetModeSettings(mode As DesktopClientProcessType) As ManifestModeSettings
        ' The first request for a mode adds a new instance, and every later call returns that same
        ' instance. Callers can therefore set properties on the returned object and the values
        ' persist in this manifest's settings.
        If Not _modeSettings.ContainsKey(mode) Then _modeSettings.Add(mode, New ManifestModeSettings())
        Return _modeSettings(mode)
    End Function
End Class

Public Class ManifestModeSettings
    Public Property ProhibitAssets As Elvetix.Core.Configuration.Settings.ProhibitAssetType
    Public Property CarrierRelationshipRequirement As Elvetix.Core.Configuration.Settings.CarrierRelRequirementType
    Public Property DestinationLookup As Boolean
    Public Property SignatureRequired As Boolean
    Public Property PhotoRequired As Boolean
    Public Property SingleItemModeEnabled As Boolean
    Public Property DefaultCurrentId As String
    Public Property ManifestReportEnabled As Boolean
    ''' <summary>
    ''' Nothing means no alternate report id is set.
    ''' </summary>
    Public Property AlternateManifestReportId As Integer?
    Public Property ManifestReportExportFormat As ReportExportFormatType
    ''' <summary>
    ''' This is a read-only property with an initializer, so each ManifestModeSettings owns exactly
    ''' one label settings object. Callers change its properties instead of replacing it.
    ''' </summary>
    Public ReadOnly Property PrintLabelSettings As New ManifestLabelSettings()
End Class

Public Class ManifestLabelSettings
    Public Property Enabled As Boolean
    Public Property PrinterName As String
    Public Property LabelId As Integer
    Public Property Copies As Integer
    ''' <summary>
    ''' Nothing for the header or footer id means that id is not set.
    ''' </summary>
    Public Property HeaderLabelId As Integer?
    Public Property FooterLabelId As Integer?
End Class
