Imports System.ComponentModel
Imports Elvetix.Contracts.Data.Asset
Imports Elvetix.Core.Vars

''' <summary>
''' What one item or history variable shares across all items of the manifest: its description,
''' lock, auto-add and required flags, the default value per screen and the value the screen shows
''' (CombinedValue: the common value of the selected items, or the manifest's own value for history
''' variables).
''' </summary>
Public Class ElvetixVarShared
    Implements INotifyPropertyChanged

    Public Event PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged

    Private ReadOnly _description As ElvetixVarDescription
    Protected _bCanEditValue As Boolean = True
    Private _combinedValue As Object = String.Empty
    Private _bIsLocked, _bIsAutoAdd, _bAreAllEqual, _bIsRequired As Boolean

    Public Sub New(desc As ElvetixVarDescription)
        _description = desc
        _bAreAllEqual = True
        _bIsRequired = desc.Required
    End Sub

    Public ReadOnly Property Description As ElvetixVarDescription
        Get
            Return _description
        End Get
    End Property

    Public ReadOnly Property Id As Integer
        Get
            Return _description.Id
        End Get
    End Property

    Public ReadOnly Property Name As String
        Get
            Return _description.Name
        End Get
    End Property

    Public ReadOnly Property Enabled As Boolean
        Get
            Return _description.Enabled
        End Get
    End Property

    Public ReadOnly Property VarType As ElvetixVarType
        Get
            Return _description.VarType
        End Get
    End Property

    ''' <summary>
    ''' The value list the variable offers: history values, or the item variable's value list.
    ''' </summary>
    Public ReadOnly Property VarValues As DataView
        Get
            If VarType = ElvetixVarType.HistoryVar Then Return ElriNor.Core.ZenneRixData.GetHistoryVarValues(Id)
            Return ElriNor.Core.ZenneRixData.GetItemVarValues(Id)
        End Get
    End Property

    Public Property CombinedValue As Object
        Get
            Return _combinedValue
        End Get
        Set(value As Object)
            If Not Object.Equals(value, _combinedValue) Then
                _combinedValue = value
                If VarType = ElvetixVarType.ItemVar Then AssetManifest.Current.ApplyItemVarValue(Id, value)
                OnPropertyChanged("CombinedValue")
            End If
        End Set
    End Property

    Public Property IsLocked As Boolean
        Get
            Return _bIsLocked
        End Get
        Set(value As Boolean)
            If value <> _bIsLocked Then
                _bIsLocked = value
                OnPropertyChanged("IsLocked")
            End If
        End Set
    End Property

    Public Property IsAutoAdd As Boolean
        Get
            Return _bIsAutoAdd
        End Get
        Set(value As Boolean)
            If value <> _bIsAutoAdd Then
                _bIsAutoAdd = value
                OnPropertyChanged("IsAutoAdd")
            End If
        End Set
    End Property

    ''' <summary>
    ''' False while the selected items hold different values for this variable.
    ''' </summary>
    Public Property AreAllEqual As Boolean
        Get
            Return _bAreAllEqual
        End Get
        Set(value As Boolean)
            If value <> _bAreAllEqual Then
                _bAreAllEqual = value
                OnPropertyChanged("AreAllEqual")
            End If
        End Set
    End Property

    Public Property ReceiveRequired As Boolean
    Public Property SortRequired As Boolean
    Public Property ToDoRequired As Boolean
    Public Property ReceiveDefaultValue As Object
    Public Property SortDefaultValue As Object
    Public Property ToDoDefaultValue As Object

    ''' <summary>
    ''' Whether a value is required on the screen the manifest is in (see UpdateRequired).
    ''' </summary>
    Public ReadOnly Property IsRequired As Boolean
        Get
            Return _bIsRequired
        End Get
    End Property

    ''' <summary>
    ''' Takes the required flag of the current screen's setting, or the variable's own.
    ''' </summary>
    Public Sub UpdateRequired()
        Dim bRequired As Boolean
        Select Case AssetManifest.Current.Mode
            Case DesktopClientProcessType.Receive : bRequired = ReceiveRequired
            Case DesktopClientProcessType.Sort : bRequired = SortRequired
            Case DesktopClientProcessType.ToDo : bRequired = ToDoRequired
        End Select
        bRequired = bRequired OrElse _description.Required
        If bRequired <> _bIsRequired Then
            _bIsRequired = bRequired
            OnPropertyChanged("IsRequired")
        End If
    End Sub

    Public Function GetDefaultValue(mode As DesktopClientProcessType) As Object
        Select Case mode
            Case DesktopClientProcessType.Receive : Return ReceiveDefaultValue
            Case DesktopClientProcessType.Sort : Return SortDefaultValue
            Case DesktopClientProcessType.ToDo : Return ToDoDefaultValue
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' An item variable can be edited while items are selected (or the manifest is empty, for the
    ''' next item) and the variable is enabled.
    ''' </summary>
    Public Overridable Function CanEditValue() As Boolean
        Return _bCanEditValue AndAlso Enabled
    End Function

    Public Sub UpdateCanEditValueState()
        Dim manifest = AssetManifest.Current
        Dim bCanEdit = manifest.Count = 0 OrElse manifest.Any(Function(a) a.Selected)
        If bCanEdit <> _bCanEditValue Then
            _bCanEditValue = bCanEdit
            OnPropertyChanged("CanEditValue")
        End If
    End Sub

    Protected Sub OnPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
End Class
