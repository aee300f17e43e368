Imports Elvetix.Core.Configuration.AppSettings

''' <summary>
''' Older clients stored the whole service URL as the host (e.g. https://server:8443/Service/...).
''' The client now builds the endpoint itself from a bare host and port over HTTPS.
''' </summary>
Public NotInheritable Class DesktopServiceUrlMigrator

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Rewrites a stored service URL to its host, its port and the HTTPS protocol and saves them.
    ''' Returns whether anything was migrated; a bare host is left as it is.
    ''' </summary>
    Public Shared Function TryMigrateHost(ByVal config As SpeedConsoleAppSettings) As Boolean
        Dim stored As String = config.Host
        Dim url As Uri = Nothing
        If String.IsNullOrWhiteSpace(stored) OrElse Not stored.Contains("://") OrElse
           Not Uri.TryCreate(stored.Trim(), UriKind.Absolute, url) OrElse String.IsNullOrEmpty(url.Host) Then
            Return False
        End If

        config.Host = url.Host
        If Not url.IsDefaultPort Then
            config.Port = url.Port
        End If
        config.Protocol = 1
        config.Save()
        Return True
    End Function

End Class
