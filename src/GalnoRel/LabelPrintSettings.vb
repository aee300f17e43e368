' Bundles one label with its copy count and target printer.
Imports Elvetix.Labels

Public Class LabelPrintSettings

    Public Property Label As IntraLabel
    Public Property NumCopies As Integer
    Public Property PrinterName As String

End Class
