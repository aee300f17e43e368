' Sets the server communication client type used by default to WCF.
Option Strict On
Option Explicit On
Imports Elvetix.Desktop.WebClient.Legacy.Proxies

Public Module BuildConfig
    Public DefaultServerCommType As IntraServiceClientType = IntraServiceClientType.Wcf
End Module
