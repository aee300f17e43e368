Imports ElriNor.Core
Imports ElriNor.DataModels
Imports Elvetix.Core.AdvancedRelationships.ActionType

''' <summary>
''' One item variable of the item-vars pane: its name and a box for its value, kept in step with the
''' var's shared properties (value, enabled, locked) the way HistoryControl does for history vars.
''' </summary>
Public Class ItemVarControl
    Inherits PickPanel

    Private ReadOnly _itemVarProperties As IntraVarShared
    Friend WithEvents ItemVarNameLabel As New Infragistics.Win.Misc.UltraLabel()
    Friend WithEvents ItemVarCombo As New Infragistics.Win.UltraWinEditors.UltraComboEditor()

    Public Sub New(itemVarProperties As IntraVarShared)
        If itemVarProperties Is Nothing Then Throw New ArgumentNullException(NameOf(itemVarProperties))
        _itemVarProperties = itemVarProperties
        ' The layout manager reads the var id back from the trailing number of the name.
        Name = "ItemVar" & itemVarProperties.Id.ToString()
        Font = GlobalLibrary.UserFont
        ItemVarNameLabel.SetBounds(0, 0, 200, 18)
        ItemVarNameLabel.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
        ItemVarCombo.SetBounds(0, 20, 200, 22)
        ItemVarCombo.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
        Controls.AddRange(New Control() {ItemVarNameLabel, ItemVarCombo})
        Size = New Size(200, 46)

        ItemVarNameLabel.Text = itemVarProperties.Name
        ItemVarCombo.AccessibleName = itemVarProperties.Name
        ItemVarCombo.Value = itemVarProperties.CombinedValue
        ItemVarCombo.Enabled = itemVarProperties.CanEditValue()
        Enabled = itemVarProperties.Enabled
        AddHandler _itemVarProperties.PropertyChanged, AddressOf ItemVar_PropertyChanged
    End Sub

    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing Then RemoveHandler _itemVarProperties.PropertyChanged, AddressOf ItemVar_PropertyChanged
        MyBase.Dispose(disposing)
    End Sub

    Public ReadOnly Property ItemVarProperties As IntraVarShared
        Get
            Return _itemVarProperties
        End Get
    End Property

    Private Sub ItemVar_PropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        Select Case e.PropertyName
            Case "Name" : ItemVarNameLabel.Text = _itemVarProperties.Name
            Case "Enabled" : Enabled = _itemVarProperties.Enabled
            Case "CombinedValue" : ItemVarCombo.Value = _itemVarProperties.CombinedValue
            Case "CanEditValue", "IsLocked" : ItemVarCombo.Enabled = _itemVarProperties.CanEditValue()
        End Select
    End Sub

    Private Sub ItemVarCombo_Leave(sender As Object, e As EventArgs) Handles ItemVarCombo.Leave
        _itemVarProperties.CombinedValue = ItemVarCombo.Text
    End Sub

    ''' <summary>Offers the rows of a value list (first column shown, second the value when present).</summary>
    Public Sub SetValueList(values As DataView)
        ItemVarCombo.Items.Clear()
        For Each row As DataRowView In values
            Dim valueColumn = If(values.Table.Columns.Count > 1, 1, 0)
            ItemVarCombo.Items.Add(row(valueColumn), Convert.ToString(row(0)))
        Next
    End Sub

    Public Sub FocusInputControl(selectionType As FocusDesktopFieldAction.SelectionType)
        Me.Focus()
        ItemVarCombo.Focus()
        AdvRelProcessor.SelectText(ItemVarCombo, selectionType)
    End Sub

    Public ReadOnly Property BaseControl As Control
        Get
            Return ItemVarCombo
        End Get
    End Property
End Class
