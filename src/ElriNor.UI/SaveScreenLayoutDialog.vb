' Collects a name and description for saving a screen layout, and shows a localized message naming
' the screen beside a preview image. The constructor localizes the labels first and then captures
' the label's template, so each ScreenName set reformats from that stored template rather than
' from the label's current text. The preview setter places the image inside a box derived from the
' group box's client area. OK closes the dialog only once a non-blank layout name is entered.
Imports Infragistics.Win.FormattedLinkLabel
Imports Elvetix.Resources.Core

Public Class SaveScreenLayoutDialog
    Private ReadOnly _screenText As String
    Private ReadOnly IMG_OFFSET As Size
    ''' <summary>
    ''' Area inside the preview group box available to the image, excluding its side borders and
    ''' caption bar.
    ''' </summary>
    Private ReadOnly MAX_IMG_BOUNDS As Rectangle

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.txtLayoutName.AccessibleName = "Layout Name"
        Me.txtLayoutDescription.AccessibleName = "Layout Description"

        Me.IMG_OFFSET = New Size(6, 26) 'X & Y offset to compensate for edge lines
        ' Must run after InitializeComponent so the group box already has its designed size; a
        ' 300x200 client area gives (3, 22, 294, 176).
        Me.MAX_IMG_BOUNDS = New Rectangle(3, 22,
                                          Me.gbPreviewImage.ClientSize.Width - 6,
                                          Me.gbPreviewImage.ClientSize.Height - 22 - 2) 'Border thickness (22 = group box caption bar height)

        InitResourceStrings()

        ' Read after InitResourceStrings, so ScreenName formats the localized template: "Orders"
        ' is placed in the message as <b>'Orders'</b>.
        _screenText = DirectCast(Me.lblScreenText.Value, String)
    End Sub

    Private Sub InitResourceStrings()
        Me.lblName.Text = ResourceValuesContext.Instance.GetString("Name") & ":"
        Me.lblDescription.Text = ResourceValuesContext.Instance.GetString("description") & ":"
        Me.lblScreenText.Value = ResourceValuesContext.Instance.GetString("msg_save_screen_layout", "<b>'{0}'</b>")
        Me.btnCancel.Text = ResourceValuesContext.Instance.GetString("cancel")
        Me.btnOK.Text = ResourceValuesContext.Instance.GetString("ok")
        Me.Text = ResourceValuesContext.Instance.GetString("title_save_screen_layout")
    End Sub

    Public Property ScreenLayoutImage As Image
        Get
            Return pbImage.Image
        End Get
        Set
            Me.pbImage.Image = Value

            If Value IsNot Nothing Then
                ' The image size is scaled against MAX_IMG_BOUNDS and the result is centered
                ' within it; assigning Nothing leaves the previous border and bounds in place.
                Dim r As Rectangle = TalriTia.Windows.Drawing.DrawingUtils.ScaleDimensions(Value.Size, MAX_IMG_BOUNDS)
                r = TalriTia.Windows.Drawing.DrawingUtils.CenterRectangle(r, MAX_IMG_BOUNDS)

                Me.pbImage.BorderStyle = BorderStyle.FixedSingle
                Me.pbImage.Bounds = r
                Me.pbImage.SizeMode = PictureBoxSizeMode.StretchImage
                Me.pbImage.SendToBack()
            End If
        End Set
    End Property

    Public Property ScreenName As String
        Get
            ' Reading always yields Nothing; the formatted text exists only in the label.
            Return Nothing
        End Get
        Set
            Me.lblScreenText.Value = String.Format(_screenText, Value)
        End Set
    End Property

    Public Property ScreenLayoutName As String
        Get
            Return txtLayoutName.Text
        End Get
        Set
            txtLayoutName.Text = Value
        End Set
    End Property

    Public Property ScreenLayoutDescription As String
        Get
            Return txtLayoutDescription.Text
        End Get
        Set
            txtLayoutDescription.Text = Value
        End Set
    End Property

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' The trimmed check rejects whitespace-only names such as "   ", which IsNullOrEmpty alone
        ' would accept.
        If String.IsNullOrEmpty(Me.txtLayoutName.Text) OrElse
           String.IsNullOrEmpty(Me.txtLayoutName.Text.Trim()) Then
            MessageBox.Show("Please specify a name for your layout.", "Specify Name", MessageBoxButtons.OK,
                            MessageBoxIcon.Error)
            Me.txtLayoutName.Focus()
            Return
        End If

        ' Setting DialogResult closes a modally shown form; on the error path it stays open with
        ' focus on the name box.
        Me.DialogResult = DialogResult.OK
    End Sub
End Class
