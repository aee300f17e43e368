' A progress window with a logo, themed background and text-less progress bar, plus a status line
' painted directly onto the form. Minimum, Maximum and Value pass through to the bar. ProgressText
' is stored here and drawn in the Paint handler. Every setter calls Refresh, which forces an
' immediate synchronous repaint so updates show at once.
Imports System.Drawing
Imports System.Windows.Forms
Imports ElriNor.Core
Imports Infragistics.Win

Public Class SubmitManifestProgressForm
    ''' <summary>
    ''' Fixed area in form coordinates (x 0, y 92, 270 wide, 28 high) where ProgressText is drawn.
    ''' The text is vertically centred and left-aligned.
    ''' </summary>
    Private Shared ReadOnly PROGRESSTEXT_BOUNDS As Rectangle = New Rectangle(0, 92, 270, 28)

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        PictureBox1.Image = Elvetix.Core.Win.UI.ThemeResourcesV7.GarteTec_Logo_256x256
        PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage

        BackColor = Elvetix.Core.Win.UI.ZenneRixUiHelper.ThemeColors.Blueish_v8
        UltraProgressBar1.TextVisible = False
    End Sub

    Public Property Minimum() As Integer
        Get
            Return UltraProgressBar1.Minimum
        End Get

        Set(value As Integer)
            UltraProgressBar1.Minimum = value
            UltraProgressBar1.Refresh()
        End Set
    End Property

    Public Property Maximum() As Integer
        Get
            Return UltraProgressBar1.Maximum
        End Get

        Set(value As Integer)
            UltraProgressBar1.Maximum = value
            UltraProgressBar1.Refresh()
        End Set
    End Property

    Public Property Value() As Integer
        Get
            Return UltraProgressBar1.Value
        End Get

        Set(value As Integer)
            ' Values above Maximum are ignored and the bar keeps its prior value. For example,
            ' with Maximum 10, setting 12 changes nothing.
            If value <= UltraProgressBar1.Maximum Then
                UltraProgressBar1.Value = value
                UltraProgressBar1.Refresh()
            End If
        End Set
    End Property

    Dim _progressText As String = ""
    Public Property ProgressText() As String
        Get
            Return _progressText
        End Get

        Set(value As String)
            ' Null is stored as an empty string, so Paint always has a string to draw.
            If value Is Nothing Then
                value = String.Empty
            End If
            _progressText = value
            Me.Refresh()
        End Set
    End Property

    Private Sub SubmitManifestProgressForm_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' A new font, brush and format are created and disposed on each paint rather than kept as
        ' fields.
        Using myFont = New Drawing.Font("Segoe UI", 9, FontStyle.Bold)
            Using myBrush = New SolidBrush(Color.White)
                Using format = New StringFormat()
                    format.LineAlignment = StringAlignment.Center

                    e.Graphics.DrawString(ProgressText, myFont, myBrush, PROGRESSTEXT_BOUNDS, format)
                End Using
            End Using
        End Using
    End Sub
End Class
