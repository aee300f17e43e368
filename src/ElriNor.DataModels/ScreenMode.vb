''' <summary>
''' The screen a manifest works for; the values are those of DesktopClientProcessType, so the two
''' compare directly. Its names are the process types written to the server (Elvetix.Core's ClientProcessType),
''' which DesktopClientProcessType's alias members leave Enum.ToString free to pick among.
''' </summary>
Public Enum ScreenMode
    None = 0
    Receive = 1
    Sort = 2
    Pickup = 3
End Enum
