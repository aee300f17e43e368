Imports ElriNor.Core
Imports ElriNor.DataModels

''' <summary>
''' The "current ID" box of the scan screen (the item the next items are scanned into); its text is
''' the manifest's CurrentId, its caption comes from the per-screen settings.
''' </summary>
Public Class CurrentIdControl
    Inherits PickPanel

    ''' <summary>
    ''' The caption label sits above the text editor; LabelText reads and writes the label's text.
    ''' </summary>
    Friend WithEvents CurrentIdLabel As New Infragistics.Win.Misc.UltraLabel()
    Friend WithEvents CurrentIdTextBox As New Infragistics.Win.UltraWinEditors.UltraTextEditor()

    Public Sub New()
        CurrentIdLabel.SetBounds(0, 0, 360, 18)
        CurrentIdTextBox.SetBounds(0, 20, 360, 22)
        CurrentIdTextBox.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
        CurrentIdTextBox.AccessibleName = "Current ID"
        Controls.AddRange(New Control() {CurrentIdLabel, CurrentIdTextBox})
        Size = New Size(360, 42)

        ' In design mode the constructor stops after the layout, so neither GlobalLibrary.UserFont
        ' nor AssetManifest.Current is touched.
        If TalriTia.Core.Utils.VSHelper.IsInDesignMode Then Return
        Font = GlobalLibrary.UserFont
        AddHandler AssetManifest.Current.PropertyChanged, AddressOf AssetManifest_PropertyChanged
    End Sub

    Protected Overrides Sub Dispose(disposing As Boolean)
        ' The handler is removed so the shared manifest stops holding a reference to this control
        ' and calling into it after disposal.
        If disposing Then RemoveHandler AssetManifest.Current.PropertyChanged, AddressOf AssetManifest_PropertyChanged
        MyBase.Dispose(disposing)
    End Sub

    Public Property LabelText As String
        Get
            Return CurrentIdLabel.Text
        End Get
        Set(value As String)
            CurrentIdLabel.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Every other manifest property change is ignored; only a CurrentId change overwrites the box
    ''' with the manifest's value.
    ''' </summary>
    Private Sub AssetManifest_PropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        If e.PropertyName = "CurrentId" Then CurrentIdTextBox.Text = AssetManifest.Current.CurrentId
    End Sub

    ''' <summary>
    ''' The typed text reaches the manifest only when focus leaves the box or Enter is pressed, not
    ''' on each keystroke.
    ''' </summary>
    Private Sub CurrentIdTextBox_Leave(sender As Object, e As EventArgs) Handles CurrentIdTextBox.Leave
        AssetManifest.Current.CurrentId = CurrentIdTextBox.Text
    End Sub

    Private Sub CurrentIdTextBox_KeyDown(sender As Object, e As KeyEventArgs) Handles CurrentIdTextBox.KeyDown
        If e.KeyCode = Keys.Enter Then
            AssetManifest.Current.CurrentId = CurrentIdTextBox.Text
            ' Marking Enter as handled keeps the key from passing on after the value is committed.
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Returns the inner text editor rather than this panel.
    ''' </summary>
    Public ReadOnly Property BaseControl As Control
        Get
            Return CurrentIdTextBox
        End Get
    End Property
End Class
