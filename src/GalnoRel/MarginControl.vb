''' <summary>
''' Declares MarginControl with an empty body, adding no members or behavior.
''' </summary>
Public Class MarginControl

End Class
