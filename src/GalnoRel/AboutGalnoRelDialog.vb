''' <summary>
''' Dialog that appends a fixed version number to its label's existing text on load.
''' </summary>
Public Class AboutGalnoRelDialog
	Public Sub New()
		InitializeComponent()
	End Sub

	Private Sub AboutGalnoRelDialog_Load(sender As Object, e As EventArgs) Handles MyBase.Load
		VersionLabel.Text = VersionLabel.Text & " 1.0.0"
	End Sub
End Class
