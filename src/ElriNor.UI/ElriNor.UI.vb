' Bit flags for a set of windows; distinct powers of two let several members combine with Or.
Imports System.ServiceModel
Imports Elvetix.Desktop.WebClient
Imports Elvetix.DesktopClient.Resources
Imports Elvetix.Resources.Core
Imports System.Web
Imports Elvetix.Core.Web
<Flags>
Public Enum SpeedConsoleWindows
    ''' <summary>
    ''' Zero value, meaning no windows are set.
    ''' </summary>
    None
    ItemVars = &H1
    HistoryVars = &H2
    Signature = &H4
    Snapshot = &H8
    Attachments = &H10
    Carrier = &H20
    ScanHistory = &H40
    Flags = &H80
    ToDos = &H100
End Enum
