Imports System.Windows.Forms

''' <summary>
''' The base of the small input panels of the scan screen (history vars, multiples, parent id), so
''' the screen designer can pick, move and size them as one unit.
''' </summary>
Public Class PickPanel
    Inherits UserControl

End Class
