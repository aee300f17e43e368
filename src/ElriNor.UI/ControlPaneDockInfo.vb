Imports Infragistics.Win.UltraWinDock

''' <summary>
''' What MainPanel keeps in a dock pane's Tag: where the pane docks when it is reopened, and which
''' console window it is.
''' </summary>
Public Class ControlPaneDockInfo
    Public Sub New(defaultDockLocation As DockedLocation, window As SpeedConsoleWindows)
        Me.DefaultDockLocation = defaultDockLocation
        Me.Window = window
    End Sub

    Public ReadOnly Property DefaultDockLocation As DockedLocation
    Public ReadOnly Property Window As SpeedConsoleWindows
End Class

''' <summary>
''' Windows of the main panel that ElriNor asks for by name. The receive dock panel is no pane of
''' MainPanel (AvailableWindows never holds its bit), so its grid stays out of captured layouts.
''' </summary>
<Flags>
Public Enum AvailableWindowOptions
    None = 0
    ReceiveDockPanel = &H200
End Enum
