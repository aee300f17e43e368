''' <summary>
''' The screen a manifest works for; the values are those of DesktopClientProcessType, so the two
''' compare directly.
''' </summary>
Public Enum ScreenMode
    None = 0
    Receive = 1
    Sort = 2
    ToDo = 3
End Enum
