''' <summary>
''' Two modes, Search (0) and Clear (1); Search is the default value.
''' </summary>
Public Enum SearchButtonMode
    Search
    Clear
End Enum
