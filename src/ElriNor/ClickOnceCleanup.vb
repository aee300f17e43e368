Imports System.Deployment.Application
Imports Microsoft.Win32

''' <summary>
''' The program is now installed by Velopack; copies once installed through ClickOnce stay behind
''' in the user's programs list.
''' </summary>
Public NotInheritable Class ClickOnceCleanup

    Private Const UninstallKey As String = "Software\Microsoft\Windows\CurrentVersion\Uninstall"
    Private Const ClickOnceUninstaller As String = "dfshim.dll,ShArpMaintain"

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Runs the ClickOnce uninstall of every ClickOnce copy of this program. Nothing is removed
    ''' while this copy itself runs from ClickOnce.
    ''' </summary>
    Public Shared Sub RemoveOldClickOnceInstalls()
        If ApplicationDeployment.IsNetworkDeployed Then
            Return
        End If
        Using programs As RegistryKey = Registry.CurrentUser.OpenSubKey(UninstallKey)
            If programs Is Nothing Then
                Return
            End If
            For Each name As String In programs.GetSubKeyNames()
                Using program As RegistryKey = programs.OpenSubKey(name)
                    Dim uninstall As String = TryCast(program?.GetValue("UninstallString"), String)
                    If uninstall Is Nothing OrElse uninstall.IndexOf(ClickOnceUninstaller, StringComparison.OrdinalIgnoreCase) < 0 OrElse
                       Not String.Equals(TryCast(program.GetValue("DisplayName"), String), Application.ProductName, StringComparison.OrdinalIgnoreCase) Then
                        Continue For
                    End If
                    ' The command is "rundll32.exe dfshim.dll,ShArpMaintain <app>".
                    Dim split As Integer = uninstall.IndexOf(" "c)
                    Process.Start(uninstall.Substring(0, split), uninstall.Substring(split + 1))
                End Using
            Next
        End Using
    End Sub

End Class
