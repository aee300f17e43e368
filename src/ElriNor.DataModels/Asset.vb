Imports System.ComponentModel
Imports Elvetix.Contracts.Data.Asset
Imports Elvetix.Core.Vars

''' <summary>
''' One item in the manifest: what the server returned for the scanned id (ProcessNewAsset), its
''' item variable values, photos and files, and whether the user selected it.
''' </summary>
Public Class Asset
    Implements INotifyPropertyChanged

    Public Event PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged

    Private Shared _itemVarProperties As Dictionary(Of Integer, ElvetixVarShared)
    Private Shared _historyVarProperties As Dictionary(Of Integer, ElvetixVarShared)

    Private _bSelected As Boolean
    Private ReadOnly _itemVars As ItemVarCollection
    Private ReadOnly _record As AssetRecord

    Public Sub New()
        Me.New(New AssetRecord())
    End Sub

    Public Sub New(record As AssetRecord)
        _record = record
        _itemVars = New ItemVarCollection(Me, ItemVarProperties)
        For Each v In record.ItemVars
            If ItemVarProperties.ContainsKey(v.ID) Then _itemVars.SetValue(v.ID, v.Value)
        Next
        Me.Date = DateTime.Now
    End Sub

#Region "Shared variable properties"

    ''' <summary>
    ''' One entry per enabled item variable of the profile (built by Reinitialize).
    ''' </summary>
    Public Shared ReadOnly Property ItemVarProperties As Dictionary(Of Integer, ElvetixVarShared)
        Get
            If _itemVarProperties Is Nothing Then Reinitialize()
            Return _itemVarProperties
        End Get
    End Property

    Public Shared ReadOnly Property HistoryVarProperties As Dictionary(Of Integer, ElvetixVarShared)
        Get
            If _historyVarProperties Is Nothing Then Reinitialize()
            Return _historyVarProperties
        End Get
    End Property

    ''' <summary>
    ''' Rebuilds the shared variable properties from the variables the server sent (LoadAllData).
    ''' </summary>
    Public Shared Sub Reinitialize()
        _itemVarProperties = New Dictionary(Of Integer, ElvetixVarShared)
        _historyVarProperties = New Dictionary(Of Integer, ElvetixVarShared)
        Dim itemVars = ElriNor.Core.ZenneRixData.GetItemVars()
        If itemVars IsNot Nothing Then
            For Each desc As ElvetixVarDescription In itemVars
                If desc.Enabled Then _itemVarProperties(desc.Id) = New ElvetixVarShared(desc)
            Next
        End If
        Dim historyVars = ElriNor.Core.ZenneRixData.GetHistoryVars()
        If historyVars IsNot Nothing Then
            For Each desc As ElvetixVarDescription In historyVars
                _historyVarProperties(desc.Id) = New HistoryVarShared(desc)
            Next
        End If
        ' The manifest always holds history variables 1 to 10 (HistoryVarCollection); those the profile has not set up are disabled.
        For i As Integer = 1 To 10
            If Not _historyVarProperties.ContainsKey(i) Then _historyVarProperties(i) = New HistoryVarShared(New ElvetixVarDescription(ElvetixVarType.HistoryVar, i, "HistoryVar" & i, False))
        Next
    End Sub

    ''' <summary>
    ''' Puts each unlocked item variable's default value for the screen into the value the screen shows.
    ''' </summary>
    Public Shared Sub UpdateDefaultItemVars(mode As DesktopClientProcessType)
        For Each prop In ItemVarProperties.Values
            prop.UpdateRequired()
            If Not prop.IsLocked Then
                prop.CombinedValue = If(prop.GetDefaultValue(mode), String.Empty)
            End If
        Next
    End Sub

#End Region

    ''' <summary>
    ''' The record the server returned; Submit fills in the rest and sends it back.
    ''' </summary>
    Public ReadOnly Property Record As AssetRecord
        Get
            Return _record
        End Get
    End Property

    Public Property AssetId As String
        Get
            Return _record.AssetID
        End Get
        Set(value As String)
            _record.AssetID = value
            OnPropertyChanged("AssetId")
        End Set
    End Property

    Public ReadOnly Property OriginalAssetID As String
        Get
            Return If(_record.OriginalAssetId, _record.AssetID)
        End Get
    End Property

    Public ReadOnly Property IsExisting As Boolean
        Get
            Return _record.Properties.IsExisting
        End Get
    End Property

    Public Property Status As String
        Get
            Return _record.Status
        End Get
        Set(value As String)
            _record.Status = value
            OnPropertyChanged("Status")
        End Set
    End Property

    Public Property ExternalCarrier As String
        Get
            Return _record.ExternalCarrier
        End Get
        Set(value As String)
            _record.ExternalCarrier = value
            OnPropertyChanged("ExternalCarrier")
        End Set
    End Property

    Public Property [Date] As DateTime

    Public Property ManifestId As String

    Public Property State As AssetState

    Public Property Selected As Boolean
        Get
            Return _bSelected
        End Get
        Set(value As Boolean)
            If value <> _bSelected Then
                _bSelected = value
                OnPropertyChanged("Selected")
            End If
        End Set
    End Property

    Public ReadOnly Property ItemVars As ItemVarCollection
        Get
            Return _itemVars
        End Get
    End Property

    Public ReadOnly Property Photos As New AssetPhotoCollection()

    Public ReadOnly Property Files As New AssetFileCollection()

    Public Overrides Function ToString() As String
        Return AssetId
    End Function

    Private Sub OnPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
End Class
