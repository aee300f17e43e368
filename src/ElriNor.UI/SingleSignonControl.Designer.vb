Imports Infragistics.Win.Misc

Partial Class SingleSignonControl
    Inherits UserControl

    Private WithEvents btnSignIn As UltraButton

End Class
