' Enumerations give zero-based indexes for the client configuration table and its five columns, in
' column order.
Imports Infragistics.Win.UltraWinGrid
Imports TalriTia.Core

Friend Module DbSchema

    Public Enum Tables
        CLIENTCONFIG = 0
    End Enum

    Public Enum ClientConfigTableCols
        ID = 0
        CLIENT_ID
        CLIENT_SECTION
        CLIENT_SETTING
        CLIENT_VALUE
    End Enum

End Module
