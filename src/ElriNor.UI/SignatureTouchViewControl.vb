' User control that shows the current manifest's signature and exposes it through
' Signature.ISigCapControl. AssetManifest.Current.Signature is the only store. Acquiring opens the
' touch capture dialog modally and writes the rendered bitmap back there. Clearing sets it to
' Nothing. The PropertyChanged handler subscribed in the constructor copies each change into the
' picture box, and CleanupResources removes that subscription. Acquiring can start from the
' Acquire button or from a double-click on the picture.
Imports System.ComponentModel
Imports ElriNor.DataModels
Imports ElriNor.Core
Imports Intra.Resources.Core

Public Class SignatureTouchViewControl
    Implements Signature.ISigCapControl

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        Font = GlobalLibrary.UserFont

        ' Add any initialization after the InitializeComponent() call.
        AddHandler AssetManifest.Current.PropertyChanged, AddressOf AssetManifest_PropertyChanged
        pbSignature.SizeMode = PictureBoxSizeMode.StretchImage
        ' The first image is loaded directly because the change handler only sees later
        ' assignments.
        pbSignature.Image = AssetManifest.Current.Signature

        btnClear.Text = ResourceValuesContext.Instance.GetString("clear")
        btnAcquire.Text = ResourceValuesContext.Instance.GetString("acquire")
    End Sub

    Private Sub CleanupResources()
        RemoveHandler AssetManifest.Current.PropertyChanged, AddressOf AssetManifest_PropertyChanged
    End Sub

    Private Sub AssetManifest_PropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        Select Case e.PropertyName
            Case "Signature"
                ' After construction the picture box is refreshed only here, so both acquiring
                ' and clearing go through the manifest.
                pbSignature.Image = AssetManifest.Current.Signature
        End Select
    End Sub

    Private Sub btnAcquire_Click(sender As Object, e As EventArgs) Handles btnAcquire.Click
        AcquireSignature()
    End Sub

    Private Sub AcquireSignature()
        Using sigTouchCapForm = New SignatureCapTouchControl()
            sigTouchCapForm.StartPosition = FormStartPosition.CenterParent
            sigTouchCapForm.ShowInTaskbar = False
            sigTouchCapForm.ShowIcon = False

            ' The parent stays dimmed while the dialog is open, and the panel is closed again
            ' after the dialog returns, whether it returned OK or not.
            IntraRuntimeHelper.ShowTranslucentPanel2(ParentForm)
            ' The dialog caption shows the manifest's item count.
            sigTouchCapForm.SetItemCount(AssetManifest.Current.Count)
            If sigTouchCapForm.ShowDialog(ParentForm) = DialogResult.OK Then
                ' The bitmap is made at a fixed 400 by 160 size, and StretchImage then scales it
                ' to fit the picture box.
                Dim bmp As Image = sigTouchCapForm.CreateBitmap(New Size(400, 160))
                AssetManifest.Current.Signature = bmp
            End If
            IntraRuntimeHelper.CloseTranslucentPanel2(ParentForm)
        End Using
    End Sub

    Public ReadOnly Property HasSignature As Boolean Implements Signature.ISigCapControl.HasSignature
        Get
            ' This checks the displayed image rather than the manifest, and the change handler
            ' keeps the two in step.
            Return pbSignature.Image IsNot Nothing
        End Get
    End Property

    Public Property SigCapPadEnabled As Boolean Implements Signature.ISigCapControl.SigCapPadEnabled
        Get
            ' The getter always returns True and assignments are ignored, so the pad cannot be
            ' turned off through this interface.
            Return True
        End Get
        Set(value As Boolean)
            'NOP

        End Set
    End Property

    Public Function GetImage() As Image Implements Signature.ISigCapControl.GetImage
        ' This returns Nothing after ClearTablet.
        Return AssetManifest.Current.Signature

    End Function

    Public Sub ClearTablet() Implements Signature.ISigCapControl.ClearTablet
        ' The view empties through the manifest's change notification, the same path acquiring
        ' uses.
        AssetManifest.Current.Signature = Nothing
    End Sub

    Private Sub pbSignature_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles pbSignature.MouseDoubleClick
        AcquireSignature()
    End Sub

    Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click
        ClearTablet()
    End Sub
End Class
