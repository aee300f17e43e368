Imports ElriNor.Core

''' <summary>
''' OK and CANCEL close the dialog through their DialogResult values; Enter also means OK.
''' </summary>
Public Class ExpireFlag
    Dim vID As Integer
    Public Sub New(ByVal newVid As Integer)
        vID = newVid

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Font = GlobalLibrary.UserFont
        UltraDateTimeEditor1.AccessibleName = "Flag Expires After"
    End Sub
    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click

    End Sub

End Class
