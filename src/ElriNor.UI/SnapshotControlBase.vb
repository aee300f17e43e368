''' <summary>
''' The base of the photo panes (SnapshotControl2, SnapshotControlAviCap): MainPanel tells the pane
''' whether it is on screen, so the camera preview runs only while it can be seen.
''' </summary>
Public Class SnapshotControlBase
    Inherits UserControl

    Public Overridable Property IsControlVisible As Boolean
End Class
