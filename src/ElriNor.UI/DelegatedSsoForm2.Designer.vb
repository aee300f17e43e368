Partial Class DelegatedSsoForm2
    Inherits System.Windows.Forms.Form

End Class
