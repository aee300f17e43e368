' Keeps a numeric editor and the shared manifest's MultiplesCount in sync in both directions.
' Manifest changes arrive through PropertyChanged. Leaving the editor writes the editor's value
' back. Counts of 1 or less are treated as no multiple, so the editor is shown empty. The manifest
' handler is attached in the constructor and removed when the control is disposed.
Imports ElriNor.Core
Imports ElriNor.DataModels

Public Class MultiplesControl
    Inherits PickPanel

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        neMultiples.AccessibleName = "Multiples"
        ' Spinning stops at the editor's bounds instead of wrapping to the other end.
        neMultiples.WrapValuesAround = False
        If Elvetix.Core.Win.UI.ZenneRixUiHelper.UseNewTheme Then
            neMultiples.NullTextAppearance.ForeColor = Elvetix.Core.Win.UI.ZenneRixUiHelper.ThemeColors.Light_Gray
        End If

        AddHandler AssetManifest.Current.PropertyChanged, AddressOf AssetManifest_PropertyChanged

    End Sub

    Private Sub CleanupResources()
        RemoveHandler AssetManifest.Current.PropertyChanged, AddressOf AssetManifest_PropertyChanged
    End Sub

    Private Sub MultiplesControl_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        CleanupResources()
    End Sub

    Private Sub AssetManifest_PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
        Dim propertyName As String = e.PropertyName

        ' Only MultiplesCount changes matter; every other manifest property is ignored.
        If propertyName = NameOf(AssetManifest.MultiplesCount) Then
            Dim multiplesCountValue As Integer?

            multiplesCountValue = AssetManifest.Current.MultiplesCount
            ' Null, 0, 1 and negative counts all empty the editor. For example, a count of 3 shows
            ' 3, while a count of 1 shows nothing.
            If Not multiplesCountValue.HasValue OrElse multiplesCountValue.Value <= 1 Then
                Clear()
            Else
                neMultiples.Value = New Integer?(multiplesCountValue.Value)
            End If
        End If
    End Sub

    Public ReadOnly Property HasValue As Boolean
        Get
            Return neMultiples.Value.HasValue
        End Get
    End Property

    Public Sub FocusInput()
        Focus()
        neMultiples.Focus()
    End Sub

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property SpinButtonDisplayStyle As Infragistics.Win.ButtonDisplayStyle
        Get
            Return neMultiples.SpinButtonDisplayStyle
        End Get
        Set(value As Infragistics.Win.ButtonDisplayStyle)
            neMultiples.SpinButtonDisplayStyle = value
        End Set
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property Value As Integer
        Get
            ' An empty editor reads as 0, so callers that must tell empty from 0 should check
            ' HasValue.
            If HasValue Then
                Return neMultiples.Value.Value
            Else
                Return 0
            End If
        End Get
        Set(value As Integer)
            neMultiples.Value = New Integer?(value)
        End Set
    End Property

    Public Sub Clear()
        neMultiples.Value = CType(Nothing, System.Nullable(Of System.Int32))
    End Sub

    Private Sub neMultiples_Leave(sender As Object, e As EventArgs) Handles neMultiples.Leave
        ' A typed 1 is cleared first, so the manifest receives Nothing rather than 1, matching how
        ' the PropertyChanged handler treats 1.
        If Value = 1 Then
            Clear()
        End If

        Dim newValue As Integer?

        newValue = Nothing
        If neMultiples IsNot Nothing AndAlso HasValue Then
            newValue = Convert.ToInt32(neMultiples.Value)
        End If

        ' Written on every leave, even when the value did not change.
        AssetManifest.Current.MultiplesCount = newValue
    End Sub

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property BaseControl As Control
        Get
            Return neMultiples
        End Get
    End Property

    Private Sub neMultiples_Resize(sender As Object, e As EventArgs) Handles neMultiples.Resize
        ' Resizes the panel to follow the editor, so the panel's client area always matches the
        ' editor's size.
        ClientSize = neMultiples.Size
    End Sub
End Class
