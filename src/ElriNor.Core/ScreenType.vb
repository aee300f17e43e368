''' <summary>
''' Values are explicit, so reordering members does not change them.
''' </summary>
Public Enum ScreenType As Integer
    Receive = 0
    Sort = 1
    ToDo = 2
    ToDos = ToDo
End Enum
