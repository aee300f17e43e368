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
End Module
