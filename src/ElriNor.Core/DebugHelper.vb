' Applies debug-only overrides from DebugConfig to client info and to service proxy properties. In
' builds without DEBUG, Enabled is False, so the two Apply methods leave their arguments
' unchanged.
Option Strict On
Option Explicit On

Imports System.Diagnostics
Imports Elvetix.Contracts.Data
Imports Elvetix.Desktop.Core.Legacy

Public Module DebugHelper
    ''' <summary>
    ''' Marks the client as ClickOnce with the configured URL only when both Enabled and
    ''' FakeClickOnce are True.
    ''' </summary>
    Public Sub ApplyClickOnceRuntimeConfiguration(clientInfo As ZenneRixClientInfo)
        If DebugConfig.Enabled Then
            If DebugConfig.FakeClickOnce Then
                clientInfo.IsClickOnce = True
                clientInfo.ClickOnceUri = DebugConfig.FakeClickOnceUrl
            End If
        End If
    End Sub
    ''' <summary>
    ''' Replaces ClientName only when OverrideHostname is neither Nothing nor empty; otherwise the
    ''' proxy keeps its own name.
    ''' </summary>
    Public Sub ApplyClickOnceRuntimeConfiguration(serviceProps As IntraServiceProxyProperties)
        If DebugConfig.Enabled Then
            If Not String.IsNullOrEmpty(DebugConfig.OverrideHostname) Then
                serviceProps.ClientName = DebugConfig.OverrideHostname
            End If
        End If
    End Sub
    Public Sub ShowRuntimeNotification()
        If DebugConfig.Enabled Then
            If Not String.IsNullOrEmpty(DebugConfig.OverrideHostname) Then

            End If
        End If
    End Sub
End Module
