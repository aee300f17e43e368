Namespace Global.IntraReportCode

    ''' <summary>
    ''' The custom code of the reports (Code.* in report expressions). Main names it so that the
    ''' program keeps the reference; the reports call no member of it.
    ''' </summary>
    Public Class Code
    End Class

End Namespace
