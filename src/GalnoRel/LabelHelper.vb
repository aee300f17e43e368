' Supplies a ValueList of common label sizes for a picker, each size paired with its display text
' in inches.
Imports Infragistics.Win

Public Class LabelHelper

    ''' <summary>
    ''' Each Size is the inch dimensions times 100; for example 2.25" x 0.75" becomes Size(225, 75).
    ''' </summary>
    Public Shared Function GetStandardLabelSizes() As ValueList
        Dim lst As New ValueList
        lst.ValueListItems.Add(New Size(200, 125), "2"" x 1.25""")
        lst.ValueListItems.Add(New Size(200, 300), "2"" x 3""")
        lst.ValueListItems.Add(New Size(225, 75), "2.25"" x 0.75""")
        lst.ValueListItems.Add(New Size(225, 125), "2.25"" x 1.25""")
        lst.ValueListItems.Add(New Size(225, 200), "2.25"" x 2.00""")
        lst.ValueListItems.Add(New Size(225, 250), "2.25"" x 2.50""")
        lst.ValueListItems.Add(New Size(400, 300), "4"" x 3""")
        lst.ValueListItems.Add(New Size(400, 600), "4"" x 6""")
        Return lst
    End Function

End Class
