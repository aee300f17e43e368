' Debug switches read by DebugHelper; Enabled is True only in DEBUG builds, and OverrideHostname
' is the only setting that can change at runtime.
Option Strict On
Option Explicit On
Public Module DebugConfig
    Public ReadOnly Property Enabled As Boolean
        Get
#If DEBUG Then
            Return True
#Else
            Return False
#End If
        End Get
    End Property
    ''' <summary>
    ''' Returns False in both kinds of build, so DebugHelper's ClickOnce override does not apply.
    ''' </summary>
    Public ReadOnly Property FakeClickOnce As Boolean
        Get
#If DEBUG Then
            Return False ' Let's set to false by default
#Else
            Return False
#End If
        End Get
    End Property
    Public ReadOnly Property FakeClickOnceUrl As String
        Get
            Return "https://localhost/IntraDesktop/DesktopClient/ElriNor.application"
        End Get
    End Property
    Public Property OverrideHostname As String = Nothing
End Module
