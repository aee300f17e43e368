Partial Class DelegatedSsoForm
    Inherits System.Windows.Forms.Form

End Class
