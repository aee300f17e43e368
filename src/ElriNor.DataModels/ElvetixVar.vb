' Models numbered variables whose value is held per instance, while name, lock and edit state come
' from a shared-properties object that each subclass supplies. ElvetixVarCollection keys these
' variables by Id in a dictionary. It hooks the PropertyChanged event of each var passed to Add
' and re-raises Value changes as its own ValueChanged event. Vars created by SetValue are stored
' without that hook. Bulk helpers walk a snapshot of the stored vars to reset values or push flags
' to their shared properties.
Imports System.ComponentModel

Public MustInherit Class ElvetixVar
    Implements INotifyPropertyChanged, IElvetixVarId

    ''' <summary>
    ''' ResetValue and ToString read IsLocked, Name and Id from this object, so it must not be
    ''' Nothing when they run.
    ''' </summary>
    Public MustOverride ReadOnly Property SharedProperties As ElvetixVarShared

    Public Event PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged
    Private _varNumber As Integer
    Private _value As Object
    Private _bIsRelationField, _bIsLocked, _bIsRequired, _bEnabled, _bIsAutoAdd As Boolean
    Private _dvVarValues As System.Data.DataView
    Private _name As String

    Public Sub New(id As Integer)
        _varNumber = id
        ' An unset var holds an empty string, never Nothing, matching what the Value setter
        ' stores.
        _value = String.Empty
    End Sub

    Public Sub New(ivar As ElvetixVar)
        _varNumber = ivar._varNumber
        ' This goes through the overridable Value property, so a subclass override of the setter
        ' runs here before the subclass constructor body.
        Value = ivar._value
    End Sub

    Public ReadOnly Property Id As Integer Implements IElvetixVarId.Id
        Get
            Return _varNumber
        End Get
    End Property

    Public ReadOnly Property HasValue As Boolean
        Get
            Return Elvetix.Core.Utilities.Convert2.IsEmpty(Me.Value) = False
        End Get
    End Property
    ''' <summary>
    ''' Nothing is stored as an empty string, so setting Nothing on an empty var, or a value that
    ''' Object.Equals deems equal, raises no PropertyChanged; setting 5 twice notifies once.
    ''' </summary>
    Public Overridable Property Value As Object
        Get
            Return _value
        End Get
        Set(value As Object)
            If value Is Nothing Then
                value = String.Empty
            End If
            If Not Object.Equals(value, _value) Then
                _value = value
                OnPropertyChanged("Value")
            End If
        End Set
    End Property

    Protected Sub OnPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Public Sub ResetValue()
        ' Locked vars keep their value; otherwise clearing goes through Value so listeners see the
        ' change.
        If SharedProperties.IsLocked = False Then
            Me.Value = String.Empty
        End If
    End Sub

    Public Overrides Function ToString() As String
        ' Produces text such as "Name (3): value" from the shared name and id and the current
        ' value.
        Return $"{SharedProperties.Name} ({SharedProperties.Id}): {Value}"
    End Function
End Class


Public Class ElvetixVarCollection(Of TElvetixVarType As ElvetixVar)
    Implements IList(Of TElvetixVarType)
    ''' <summary>
    ''' Keyed by each var's Id, so there is one entry per id, and Dictionary.Add throws for a second
    ''' var with an existing id.
    ''' </summary>
    Protected _hshElvetixVars As Dictionary(Of Integer, TElvetixVarType)

    ''' <summary>
    ''' Raised with the collection as the first argument and the changed var second, only for vars
    ''' hooked by OnInserted.
    ''' </summary>
    Public Event ValueChanged As Action(Of Object, TElvetixVarType)


    ''' <summary>
    ''' numVars only presizes the dictionary; it neither limits nor creates entries.
    ''' </summary>
    Public Sub New(numVars As Integer)
        _hshElvetixVars = New Dictionary(Of Integer, TElvetixVarType)(numVars)
    End Sub

    ' This is set if you use an HVarCollection for a given Asset
    Private _asset As Asset
    Public Property Owner As Asset
        Get
            Return _asset
        End Get
        Protected Set(value As Asset)
            _asset = value
        End Set
    End Property

    Public Function HasValue(id As Integer) As Boolean
        If _hshElvetixVars.ContainsKey(id) Then
            Return _hshElvetixVars(id).HasValue
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' TElvetixVarType needs a public constructor taking one Integer, or Activator throws. The
    ''' new var goes straight into the dictionary rather than through Add, so its changes do not
    ''' raise ValueChanged.
    ''' </summary>
    Public Function SetValue(id As Integer, value As Object) As TElvetixVarType
        If _hshElvetixVars.ContainsKey(id) Then
            _hshElvetixVars(id).Value = value
        Else
            Dim hvar As TElvetixVarType
            hvar = CType(Activator.CreateInstance(GetType(TElvetixVarType), id), TElvetixVarType)
            hvar.Value = value
            _hshElvetixVars.Add(id, hvar)
        End If

        ' Returns the stored var either way, so later calls with the same id reach the same
        ' instance.
        Return _hshElvetixVars(id)
    End Function
    Public Function GetValue(id As Integer) As Object
        If _hshElvetixVars.ContainsKey(id) = False Then
            Return Nothing
        End If

        Return _hshElvetixVars(id).Value
    End Function

    Public Sub Add(item As TElvetixVarType) Implements ICollection(Of TElvetixVarType).Add
        ' Adding first means a duplicate id throws before any handler is attached.
        _hshElvetixVars.Add(item.Id, item)
        OnInserted(item)
    End Sub

    Protected Sub OnInserted(item As TElvetixVarType)
        ' Removing before adding keeps one subscription per var even if OnInserted runs twice for
        ' it, so each Value change raises ValueChanged once.
        RemoveHandler CType(item, INotifyPropertyChanged).PropertyChanged, AddressOf ItemVar_PropertyChanged
        AddHandler CType(item, INotifyPropertyChanged).PropertyChanged, AddressOf ItemVar_PropertyChanged

    End Sub

    Private Sub ItemVar_PropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        Select Case e.PropertyName
            Case "Value"
                RaiseEvent ValueChanged(Me, CType(sender, TElvetixVarType))
        End Select
    End Sub
    Public Sub Clear() Implements ICollection(Of TElvetixVarType).Clear
        ' Before clearing the hash, make sure that we remove all of the prop changed handlers
        Dim pairs As Dictionary(Of Integer, TElvetixVarType).Enumerator
        ' The loop only detaches handlers and changes no entries, so the live enumerator stays
        ' valid; after the clear, dropped vars no longer call into this collection.
        Try
            pairs = _hshElvetixVars.GetEnumerator
            Do While pairs.MoveNext
                With CType(pairs.Current.Value, INotifyPropertyChanged)
                    RemoveHandler .PropertyChanged, AddressOf ItemVar_PropertyChanged
                End With
            Loop
        Finally
            pairs.Dispose()
        End Try
        _hshElvetixVars.Clear()
    End Sub

    Public Function Contains(item As TElvetixVarType) As Boolean Implements ICollection(Of TElvetixVarType).Contains
        Return _hshElvetixVars.ContainsKey(item.Id)
    End Function

    Public Sub CopyTo(array() As TElvetixVarType, arrayIndex As Integer) Implements ICollection(Of TElvetixVarType).CopyTo
        Throw New NotImplementedException
    End Sub

    Public ReadOnly Property Count As Integer Implements ICollection(Of TElvetixVarType).Count
        Get
            Return _hshElvetixVars.Count
        End Get
    End Property

    Public ReadOnly Property IsReadOnly As Boolean Implements ICollection(Of TElvetixVarType).IsReadOnly
        Get
            Return False
        End Get
    End Property

    Public Function Remove(item As TElvetixVarType) As Boolean Implements ICollection(Of TElvetixVarType).Remove
        Throw New NotImplementedException
    End Function

    Public Function GetEnumerator() As IEnumerator(Of TElvetixVarType) Implements IEnumerable(Of TElvetixVarType).GetEnumerator
        ' Copies the values into a list so callers iterate a snapshot, and adding or removing vars
        ' mid-loop does not break the enumeration.
        Dim lst As New List(Of TElvetixVarType)(_hshElvetixVars.Values)
        Return lst.GetEnumerator
    End Function

    Public Function IndexOf(item As TElvetixVarType) As Integer Implements IList(Of TElvetixVarType).IndexOf
        Throw New NotImplementedException
    End Function

    Public Sub Insert(index As Integer, item As TElvetixVarType) Implements IList(Of TElvetixVarType).Insert
        Throw New NotImplementedException
    End Sub

    Default Public Property Item(hvarnum As Integer) As TElvetixVarType Implements IList(Of TElvetixVarType).Item
        Get
            ' A missing id yields Nothing instead of the KeyNotFoundException the dictionary
            ' indexer would throw.
            If _hshElvetixVars.ContainsKey(hvarnum) = False Then
                Return Nothing
            End If
            Return _hshElvetixVars(hvarnum)
        End Get
        Set(value As TElvetixVarType)
            Throw New NotSupportedException
        End Set
    End Property

    Public Sub RemoveAt(index As Integer) Implements IList(Of TElvetixVarType).RemoveAt
        Dim item As TElvetixVarType = Nothing
        ' index is used as a var id, not a position: RemoveAt(3) drops the var with Id 3 and does
        ' nothing if none exists.
        If _hshElvetixVars.TryGetValue(index, item) Then
            RemoveHandler CType(item, INotifyPropertyChanged).PropertyChanged, AddressOf ItemVar_PropertyChanged
            _hshElvetixVars.Remove(index)
        End If
    End Sub

    Public Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
        Throw New NotImplementedException()
    End Function


    Public Sub SetCanEditValue(bCanEditValue As Boolean)
        ' Each var's shared properties recompute their edit state themselves through
        ' UpdateCanEditValueState.
        Using e As IEnumerator(Of TElvetixVarType) = Me.GetEnumerator
            Do While e.MoveNext()
                e.Current.SharedProperties.UpdateCanEditValueState()
            Loop
        End Using
    End Sub

    Public Sub SetAreAllEqual(bAreAllEqual As Boolean)
        Using e As IEnumerator(Of TElvetixVarType) = Me.GetEnumerator
            Do While e.MoveNext()
                e.Current.SharedProperties.AreAllEqual = bAreAllEqual
            Loop
        End Using
    End Sub

    Public Sub ResetValues()
        Using e As IEnumerator(Of TElvetixVarType) = Me.GetEnumerator
            Do While e.MoveNext()
                ' ResetValue skips locked vars, so afterwards only unlocked vars are empty.
                e.Current.ResetValue()
            Loop
        End Using
    End Sub
End Class
