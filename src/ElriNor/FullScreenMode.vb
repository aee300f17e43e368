''' <summary>
''' Full screen: the main window without border and caption, over the whole screen.
''' </summary>
Public Module FullScreenMode

    Public Sub SetFullScreenMode(ByVal form As Form, ByVal enabled As Boolean)
        ' A maximized window keeps its old bounds when the border changes, so it is restored first.
        form.WindowState = FormWindowState.Normal
        form.FormBorderStyle = If(enabled, FormBorderStyle.None, FormBorderStyle.Sizable)
        If enabled Then
            ' The whole screen, taskbar included; also where no window manager maximizes.
            form.Bounds = Screen.FromControl(form).Bounds
        End If
        form.WindowState = FormWindowState.Maximized
    End Sub

End Module
