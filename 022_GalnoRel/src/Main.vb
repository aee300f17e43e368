Public Class Main
    ''' <summary>
    ''' Windows Forms needs a single-threaded apartment on the UI thread.
    ''' </summary>
    <System.STAThreadAttribute()>
    Public Shared Sub Main()
        Application.Run(New IntraDesigner)
    End Sub
End Class
