Imports System.ComponentModel

Public Class ToDos
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Indicates whether the lookup value can change in the Form
    ''' </summary>
    ''' <remarks></remarks>
    Public Event CanChangeLookupValueChanged As EventHandler
    Public Event AllItemsProcessedChanged As EventHandler

    Private _todoLookupValue As String
    Private _dsToDoItems As DataSet
    Private manifest As AssetManifest
    Private _bCanChangeLookupValue As Boolean = True
    Private _bHasLookupQuery As Boolean
    Private _bEnabled As Boolean

    ''' <summary>
    ''' This indicates whether all rows of our data set have been deleted
    ''' (processed)
    ''' </summary>
    ''' <remarks></remarks>
    Private _bAreAllAssetsProcessed As Boolean = False

    ''' <summary>
    ''' This identifies what field we will be matching on to see if it's running
    ''' the current to-do item.
    ''' </summary>
    ''' <remarks></remarks>
    Private _AssetMatchColumn As String

    ''' <summary>
    ''' This is a simple text string that will be used to find an asset when looking
    ''' for a to-do item. As in, query for the rows where AssetMatchColumn='AssetMatchPattern'
    ''' </summary>
    ''' <remarks></remarks>
    Private _AssetMatchPattern As String

    ''' <summary>
    ''' IF this is set, then the AssetMatchPattern is a regular expression, not
    ''' just a string to compare
    ''' </summary>
    ''' <remarks></remarks>
    Private _IsAssetMatchPatternRegex As Boolean

    Private _ToDosProcessed As Boolean
    Private hshProcessedToDos As Dictionary(Of Asset, DataRow)

    Public Class FindToDoItemResults
        ''' <summary>
        ''' For a deleted row, MatchValue holds the Original cell text.
        ''' </summary>
        Public Property Data As DataRow
        Public Property MatchValue As String
    End Class

    Public Sub New(owner As AssetManifest)
        If (owner Is Nothing) Then
            Throw New ArgumentNullException("owner")
        End If
        ' store the reference to our owner
        manifest = owner

        Clear()

        ' add an event handler to handle when an asset is removed from the list. 
        AddHandler manifest.AssetRemoved, AddressOf AssetManifest_AssetRemoved

        ' call the initializor functions to make sure that our initial states
        ' are correct
        _bCanChangeLookupValue = CanChangeLookupValue()
        ' The initial states are cached without raising events, since no one has subscribed
        ' yet.
        _bAreAllAssetsProcessed = AreAllItemsProcessed
    End Sub

    Public Property Enabled As Boolean
        Get
            Return _bEnabled
        End Get
        Set(value As Boolean)
            If value <> _bEnabled Then
                _bEnabled = value

                UpdateCanChangeLookupValue()
            End If
        End Set
    End Property

    Public Property HasLookupQuery As Boolean
        Get
            Return _bHasLookupQuery
        End Get
        Set(value As Boolean)
            If value <> _bHasLookupQuery Then
                _bHasLookupQuery = value

                UpdateCanChangeLookupValue()
            End If
        End Set
    End Property

    Private Sub AssetManifest_AssetRemoved(sender As Object, e As AssetCollectionModifiedEventArgs)
        ' When an asset is removed, two conditions can be set
        ' 1) Reject its toDos update so that it is gets 'unprocessed'
        ' 2) Since if it was the first asset, then the lookup value may need to change
        '    to be able to change
        If hshProcessedToDos IsNot Nothing AndAlso hshProcessedToDos.ContainsKey(e.Asset) Then
            ' RejectChanges returns the row to Unchanged, so it can be matched and counted
            ' again.
            hshProcessedToDos(e.Asset).RejectChanges()
            hshProcessedToDos.Remove(e.Asset)
        End If
        UpdateCanChangeLookupValue()
        UpdateAreAllAssetsProcessed()
    End Sub

    Private Sub UpdateCanChangeLookupValue()
        ' The last result is cached, so the event is raised only when the result flips.
        If _bCanChangeLookupValue = CanChangeLookupValue() Then
            Return
        End If

        _bCanChangeLookupValue = CanChangeLookupValue()
        RaiseEvent CanChangeLookupValueChanged(Me, EventArgs.Empty)
    End Sub

    Private Sub UpdateAreAllAssetsProcessed()
        If _bAreAllAssetsProcessed = AreAllItemsProcessed Then
            Return
        End If

        _bAreAllAssetsProcessed = AreAllItemsProcessed
        RaiseEvent AllItemsProcessedChanged(Me, EventArgs.Empty)

    End Sub

    Public Property LookupValue As String
        Get
            Return _todoLookupValue
        End Get
        Set(value As String)
            ' The comparison is ordinal and case sensitive, and Nothing differs from "".
            If Not String.Equals(value, _todoLookupValue) Then
                _todoLookupValue = value
                OnPropertyChanged("LookupValue")
            End If
        End Set
    End Property

    Public Property ToDoItems As DataSet
        Get
            Return _dsToDoItems
        End Get
        Set(value As DataSet)
            ' The comparison is by reference, so assigning the same DataSet again after
            ' editing it raises no PropertyChanged.
            If Not Object.ReferenceEquals(value, _dsToDoItems) Then
                _dsToDoItems = value
                OnPropertyChanged("ToDoItems")
            End If
        End Set
    End Property

    Public ReadOnly Property HasItems As Boolean
        Get
            ' Deleted rows still count here, so this stays True after every item is processed.
            Return _dsToDoItems IsNot Nothing AndAlso _dsToDoItems.Tables(0).Rows.Count > 0
        End Get
    End Property

    ''' <summary>
    ''' Until AcceptChanges is called, Rows.Count still includes deleted rows. With 3 rows and 2
    ''' deleted this returns False, and with all 3 deleted it returns True. After AcceptChanges,
    ''' the deleted rows drop out of the count.
    ''' </summary>
    Public ReadOnly Property AreAllItemsProcessed As Boolean
        Get
            ' This code checks for whether all rows have been deleted.
            ' When rows are processed, they are just deleted for book-keeping
            ' It will then check the number of deleted rows
            ' and if the deleted rows count == total rows, then it knows that all its rows
            ' have been deleted
            If ToDoItems Is Nothing OrElse ToDoItems.Tables(0).Rows.Count <= 0 Then
                Return False
            End If

            ' GetChanges returns Nothing when no rows are deleted.
            Dim dsDeleted As DataSet = ToDoItems.GetChanges(DataRowState.Deleted)
            ' it's possible to get into this state, where it has no rows and also has
            ' no deleted rows. In this case, there's nothing defined to work on. 
            If dsDeleted Is Nothing Then
                Return False
            End If
            If ToDoItems.Tables(0).Rows.Count = dsDeleted.Tables(0).Rows.Count Then
                Return True
            Else
                Return False
            End If

        End Get
    End Property


    ''' <summary>
    ''' This function is given a column name and a value and finds
    ''' the first row that matches them.
    ''' </summary>
    ''' <param name="colName"></param>
    ''' <param name="value"></param>
    ''' <returns name="FindToDoItemResults">
    ''' Either a single data row or nothing if no row was found.
    ''' </returns>
    ''' <remarks></remarks>
    Public Function FindToDoItem(colName As String, value As String, bRegExMatch As Boolean, rowstate As DataRowState) As FindToDoItemResults
        If _dsToDoItems Is Nothing Then
            Return Nothing
        End If

        If ToDoItems.Tables(0).Columns.Contains(colName) = False Then
            Return Nothing
        End If

        Dim regex As Text.RegularExpressions.Regex = Nothing
        If bRegExMatch Then
            ' Once escaped, the text is matched literally anywhere in the cell, ignoring case.
            ' For example, "ab" matches "XAB1", whereas the plain path below needs the whole
            ' value to be equal.
            value = Text.RegularExpressions.Regex.Escape(value)
            regex = New Text.RegularExpressions.Regex(value, System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        End If
        For Each row As DataRow In ToDoItems.Tables(0).Rows
            ' DataRowState values are single flags, so for one state this test is plain
            ' equality. The first matching row in table order wins.
            If (row.RowState And rowstate) = rowstate Then
                Dim checkval As String = ""
                ' Reading the current version of a deleted row throws
                ' DeletedRowInaccessibleException, so the Original version is read.
                If row.RowState = DataRowState.Deleted Then
                    checkval = Convert.ToString(row(colName, DataRowVersion.Original))
                Else
                    checkval = Convert.ToString(row(colName))
                End If
                If bRegExMatch Then
                    If regex.IsMatch(checkval) = False Then
                        Continue For
                    End If
                    Return New FindToDoItemResults() With {.Data = row, .MatchValue = checkval}
                Else
                    If String.Equals(checkval, value, System.StringComparison.OrdinalIgnoreCase) = False Then
                        Continue For
                    End If
                    Return New FindToDoItemResults() With {.Data = row, .MatchValue = checkval}
                End If

            End If
        Next

        Return Nothing
    End Function

    Public Property AssetMatchColumn As String
        Get
            Return _AssetMatchColumn
        End Get
        Set(value As String)
            _AssetMatchColumn = value
        End Set
    End Property

    Public Property AssetMatchPattern As String
        Get
            Return _AssetMatchPattern
        End Get
        Set(value As String)
            _AssetMatchPattern = value
        End Set
    End Property

    Public Property IsAssetMatchPatternRegex As Boolean
        Get
            Return _IsAssetMatchPatternRegex
        End Get
        Set(value As Boolean)
            _IsAssetMatchPatternRegex = value
        End Set
    End Property

    ''' <summary>
    ''' This function goes through the various tag field properties and whether they
    ''' are set and attempts to figure out what the right column name to actually use
    ''' when it calls out to find the to do items. 
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetAssetMatchColumn() As String
        If String.IsNullOrEmpty(Me.AssetMatchColumn) Then
            ' Okay, if we've been told not to set the "JobLookupColumn", then 
            ' we will assume that the first column in the returned dataset is our lookup match
            If (Me.ToDoItems IsNot Nothing AndAlso ToDoItems.Tables(0).Columns.Contains("AssetID") = False) Then
                Return ToDoItems.Tables(0).Columns.Item(0).ColumnName
            Else
                Return "AssetID"
            End If
        Else
            Return Me.AssetMatchColumn
        End If
    End Function

    ''' <summary>
    ''' Given an assetid, this function finds the unprocessed to-do item that matches it.
    ''' </summary>
    ''' <param name="assetId"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsToDoItem(assetId As String) As FindToDoItemResults
        Dim colname As String = GetAssetMatchColumn()
        Dim val As String = Me.AssetMatchPattern
        If String.IsNullOrEmpty(Me.AssetMatchPattern) = True Then
            ' there is no spoofing pattern. So we'll use the actual assetid itself
            val = assetId
        End If
        ' Only Unchanged rows qualify, so rows already processed (deleted) and rows that are
        ' added or modified are never matched.
        Return FindToDoItem(colname, val, Me.IsAssetMatchPatternRegex, DataRowState.Unchanged)
    End Function


    Public Property ToDosProcessed As Boolean
        Get
            Return _ToDosProcessed
        End Get
        Set(value As Boolean)
            _ToDosProcessed = value
        End Set
    End Property

    ''' <summary>
    ''' The match settings are cleared in Finally whether a match was found, none was found or
    ''' an exception occurred, so they apply to one call only.
    ''' </summary>
    Friend Function ProcessToDo(asset As Asset) As Boolean
        Try
            Dim ToDoResult As FindToDoItemResults = Me.IsToDoItem(asset.AssetId)
            If ToDoResult Is Nothing Then
                Return False
            End If

            ' If its the first item that we process, create our processing list
            If hshProcessedToDos Is Nothing Then
                hshProcessedToDos = New Dictionary(Of Asset, DataRow)
            End If
            ' hold on to the todo item that this asset processes
            hshProcessedToDos.Add(asset, ToDoResult.Data)

            ' The matched row is always Unchanged, so Delete only marks it as Deleted. That
            ' mark is what counts it as processed, and it lets RejectChanges restore the row
            ' if the asset is removed.
            ToDoResult.Data.Delete()

            Try
                UpdateCanChangeLookupValue()
                UpdateAreAllAssetsProcessed()
            Catch ex As Exception

            End Try
            Return True

        Catch ex As Exception
            Throw
        Finally
            ' This ensures that all the various fields that are set specifically before
            ' calling processing code are cleared and relaxed
            ClearProcessingVars()

        End Try
    End Function

    ''' <summary>
    ''' Emptying AssetMatchColumn makes the next GetAssetMatchColumn fall back to its default.
    ''' </summary>
    Private Sub ClearProcessingVars()
        Me.AssetMatchPattern = ""
        Me.AssetMatchColumn = ""
        Me.IsAssetMatchPatternRegex = False
    End Sub
    Public Sub Clear()
        Me.ToDoItems = Nothing
        Me.LookupValue = Nothing
        Me.ClearProcessingVars()

        If (hshProcessedToDos IsNot Nothing) Then
            hshProcessedToDos.Clear()
            hshProcessedToDos = Nothing
        End If
    End Sub

    Public Function CanChangeLookupValue() As Boolean

        ' We can change the lookup value field only if
        ' 1) Enabled - The toDo directory is "enabled"
        ' 2) HasLookupQuery - There is a lookupQuery
        ' 3) Count = 0 - There are no assets in the AssetManifest
        Return (Me.manifest.Count <= 0 AndAlso
                Me.Enabled AndAlso
                Me.HasLookupQuery)
    End Function

    Private Sub OnPropertyChanged(propName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propName))
    End Sub

    Public Event PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged
End Class
