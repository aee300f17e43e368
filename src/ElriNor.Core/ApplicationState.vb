Option Strict On
Option Explicit On
Imports System.Windows.Forms

Public Module ApplicationState
    Public Property Exiting As Boolean
    Public Property LoggingOut As Boolean

    Public Sub Reset()
        ' Reset any global state variables when
        ' starting a new session (e.g. log in following log off)
        Exiting = False
        LoggingOut = False
    End Sub

    Public Sub LogOff()
        ' Close the main form, which will prompt the user to confirm
        LoggingOut = True
        ' Closing handlers raised here already see LoggingOut as True. OpenForms(0) is the first
        ' open form and throws if none are open.
        Application.OpenForms(0).Close()

        ' Restart the application and reset global variables
        Application.Restart()
    End Sub
End Module
