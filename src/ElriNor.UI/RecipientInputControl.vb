' A text box for choosing a recipient by id. It shows the typed id while no recipient is resolved,
' and the recipient name once one is. Setting EmpId looks up the name through ZenneRixData,
' redraws the editor and raises RecipientChanged. The editor's single right-hand button toggles
' between search and clear through its Tag. Leaving the box while no recipient is resolved feeds
' the typed text back into EmpId so it is looked up again.
Imports Elvetix.Core.Win.UI.ZenneRixUiHelper
Imports Elvetix.Core.Win.UI.SharedResourceHelper
Imports Infragistics.Win.UltraWinEditors
Imports ElriNor.Core

Public Class RecipientInputControl
    Private _bChanged As Boolean
    Public Event RecipientChanged As System.EventHandler
    Protected Sub OnRecipientChanged()
        RaiseEvent RecipientChanged(Me, EventArgs.Empty)
    End Sub

    Public Sub New()
        Me.InitializeComponent()
        ' Start in search mode, since no recipient is set yet; EditorButtonClick reads this Tag to
        ' choose its action.
        Dim searchButton As EditorButtonBase = Me.txtCurrentId.ButtonsRight("Search")
        searchButton.Appearance.Image = Search_Dark_HighContrast_13x13
        searchButton.Tag = SearchButtonMode.Search
        Me.UpdateSize()
    End Sub

    <ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property Appearance() As Infragistics.Win.AppearanceBase
        Get
            Return Me.txtCurrentId.Appearance
        End Get
        Set(ByVal value As Infragistics.Win.AppearanceBase)
            Me.txtCurrentId.Appearance = value
        End Set
    End Property


    Private _empID As String = Nothing
    <ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property EmpId() As String
        Get
            Return _empID
        End Get
        Set(ByVal Value As String)
            ' Assigning the same value skips the lookup and the event, so repeated assignments
            ' never raise RecipientChanged twice.
            If Not String.Equals(Value, _empID) Then
                _empID = Value
                ' The name must be looked up before UpdateEmpIdViewState, because that method
                ' branches on IsRecipientValid, which reads this field.
                _recipName = ZenneRixData.GetRecipientName(Value)
                UpdateEmpIdViewState(Me.txtCurrentId)
                OnRecipientChanged()
            End If
        End Set
    End Property

    Private _recipName As String = Nothing
    Public ReadOnly Property RecipientName As String
        Get
            Return _recipName
        End Get
    End Property
    Public ReadOnly Property IsRecipientValid As Boolean
        Get
            ' A recipient counts as valid exactly when the lookup returned a name rather than
            ' Nothing.
            Return RecipientName IsNot Nothing
        End Get
    End Property

    ''' <summary>
    ''' Unresolved: show the raw id, allow editing, offer search. Resolved: show the name, lock the
    ''' box, and turn the same button into a clear button.
    ''' </summary>
    Protected Sub UpdateEmpIdViewState(ByVal empIdControl As Infragistics.Win.UltraWinEditors.UltraTextEditor)
        If Not Me.IsRecipientValid Then
            Me.txtCurrentId.Text = EmpId
            empIdControl.ReadOnly = False
            Dim searchButton As EditorButtonBase = empIdControl.ButtonsRight("Search")
            searchButton.Tag = SearchButtonMode.Search
            searchButton.Appearance.Image = Search_Dark_HighContrast_13x13
        Else
            Me.txtCurrentId.Text = RecipientName
            empIdControl.ReadOnly = True
            Dim clearButton As EditorButtonBase = empIdControl.ButtonsRight("Search")
            clearButton.Tag = SearchButtonMode.Clear
            clearButton.Appearance.Image = ClearEntry_10x10
        End If
    End Sub

    Private Sub txtCurrentId_EditorButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles txtCurrentId.EditorButtonClick
        Dim b As EditorButtonBase = e.Button
        Dim txtBox As UltraTextEditor = CType(sender, UltraTextEditor)
        ' The Tag was set by the constructor or by UpdateEmpIdViewState, so it always matches the
        ' button's current image.
        Select Case CType(b.Tag, SearchButtonMode)
            Case SearchButtonMode.Search
                Using selectorForm As RecipientLocationSelectorForm = New RecipientLocationSelectorForm()
                    selectorForm.StartPosition = FormStartPosition.CenterParent
                    Elvetix.Core.Win.UI.ZenneRixUiHelper.ApplyControlTheme(selectorForm)
                    selectorForm.Text = "Select " & txtBox.NullText
                    ' Only OK assigns a new id; cancelling leaves the current recipient as it is.
                    If selectorForm.ShowDialog(Me) = DialogResult.OK Then
                        EmpId = selectorForm.SelectedEmpID
                    End If
                End Using

            Case SearchButtonMode.Clear
                EmpId = Nothing
        End Select
    End Sub

    Private Sub txtCurrentId_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCurrentId.Leave
        ' This skips a resolved recipient, whose box holds the name; writing that back would
        ' replace the id with the name. For example, typing 123 and tabbing away sets EmpId to
        ' 123, and a found name then replaces the text.
        If Not Me.IsRecipientValid Then
            'set the value to whatever is typed in the box, will revalidate
            EmpId = txtCurrentId.Text
        End If
    End Sub

    <ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property BaseControl As Control
        Get
            Return Me.txtCurrentId
        End Get
    End Property

    Public Sub UpdateSize()

        ' This is called from Resize, so any attempt to resize snaps the height back to the
        ' editor's height.
        Me.Height = Me.txtCurrentId.Height
    End Sub


    Private Sub RecipientInputControl_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        UpdateSize()
    End Sub
End Class
