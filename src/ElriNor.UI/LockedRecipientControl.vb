' Shows a recipient as locked, with its full name, a type-based icon and a large lock image. The
' grey background is set only when no theme is active. Clicking the unlock button raises Unlock
' without any recipient data, so handlers read Recipient to get the record last passed to
' SetRecipient.
Imports Elvetix.Contracts.Data.Recipient
Imports Elvetix.Core.Win.UI

Public Class LockedRecipientControl

    Public Event Unlock As EventHandler

    Dim _recip As RecipientRecord

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        If Not ZenneRixUiHelper.UseTheme Then

            BackColor = System.Drawing.Color.FromArgb(235, 235, 235)

        End If

        lblLock.ImageSize = New Size(32, 32)
        lblLock.Appearance.Image = SharedResourceHelper.Lock_Large

    End Sub

    Public Sub SetRecipient(recip As RecipientRecord)

        _recip = recip
        ' recip must not be Nothing, because FullName is read from it here.
        lblRecipient.Text = recip.FullName

        Select Case recip.RecipientType

            Case RecipientType.Place
                ' SelectImage receives both the standard and the high-contrast icon, and its
                ' result becomes the label image.
                lblRecipient.Appearance.Image = ZenneRixUiHelper.SelectImage(SharedResourceHelper.Recip_Place_Dark_Small, SharedResourceHelper.Recip_Place_Dark_HighContrast_Small)

            Case RecipientType.Person
                lblRecipient.Appearance.Image = ZenneRixUiHelper.SelectImage(SharedResourceHelper.Recip_Person_Dark_Small, SharedResourceHelper.Recip_Person_Dark_HighContrast_Small)

            ' Other types show no image, so an icon from an earlier call is cleared.
            Case Else
                'leave blank
                lblRecipient.Appearance.Image = Nothing

        End Select

    End Sub

    ''' <summary>
    ''' Returns Nothing until SetRecipient has been called.
    ''' </summary>
    Public ReadOnly Property Recipient As RecipientRecord
        Get
            Return _recip
        End Get
    End Property

    Private Sub btnUnlock_Click(sender As Object, e As EventArgs) Handles btnUnlock.Click

        ' The sender is this control, so handlers can cast it and read Recipient.
        RaiseEvent Unlock(Me, EventArgs.Empty)

    End Sub

End Class
