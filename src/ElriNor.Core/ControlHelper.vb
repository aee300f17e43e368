Option Explicit On
Option Strict On

Imports System.Windows.Forms

Public Module ControlHelper
    Public Sub SetAllControlFonts(ByVal parentControl As Control, ByVal f As Drawing.Font)
        ' Errors on one control are ignored, so the rest of the tree still gets the font.
        Try
            parentControl.Font = f
        Catch ex As Exception

        End Try
        'recursive
        For Each ctrl As Control In parentControl.Controls
            SetAllControlFonts(ctrl, f)
        Next
    End Sub
    ''' <summary>
    ''' Only the children get the font. Any exception ends the walk.
    ''' </summary>
    Public Sub SetAllControlFonts(ByVal controls As Control.ControlCollection, ByVal f As Drawing.Font)
        'recursive
        For Each ctrl As Control In controls
            ctrl.Font = f
            SetAllControlFonts(ctrl.Controls, f)
        Next
    End Sub

    ''' <summary>
    ''' The child controls of parent that are of type T, and with recursive their children too.
    ''' </summary>
    Public Function GetControlsOfType(Of T As Control)(ByVal parent As Control, ByVal recursive As Boolean) As List(Of T)
        Return TalriTia.Windows.Forms.ControlUtils.FindControlsOfType(Of T)(parent, recursive)
    End Function

    ''' <summary>
    ''' The form that holds ctl, or Nothing when it is on none.
    ''' </summary>
    Public Function GetParentForm(ByVal ctl As Control) As Form
        Return ctl.FindForm()
    End Function
End Module
