''' <summary>
''' The base of the option pages of IntraOptionDialog; each page reads the client settings when built
''' and writes them back in its own SaveConfiguration.
''' </summary>
Public Class BaseOption
    Inherits UserControl
End Class
