' Wraps a Topaz signature pad in a Windows Forms control: it sets up the tablet from client
' settings, turns capture on or off, decides whether enough points were drawn to count as a
' signature, and renders that signature as an image. The m_bEnabled flag gates setup.
' SetConfigurationOptions runs from the constructor, the SigCapPadEnabled setter,
' SetTabletState(True) and the Reset toolbar tool. Because the flag starts False, the pad and
' erase button stay disabled until capture is switched on.
Imports Topaz
Imports Infragistics.Win.Misc
Imports Elvetix
Imports ElriNor.Core
Imports ElriNor.DataModels
Imports System.Windows.Forms
Imports Elvetix.Core.Win.UI

Partial Public Class TopazSignatureCapPadControl
	Implements Signature.ISigCapControl

#Region " Fields "
	''' <summary>
	''' Capture switch read by SetConfigurationOptions and SigCapPadEnabled; the real on state also
	''' needs the tablet state to be 1.
	''' </summary>
	Private m_bEnabled As Boolean
	Private m_sPort As String
	''' <summary>
	''' Sensitivity threshold from the client settings; HasSignature needs strictly more tablet
	''' points than this.
	''' </summary>
	Private m_iNumberPoints As Integer
#End Region

	Public Sub New()
		' This call is required by the Windows Form Designer.
		InitializeComponent()
		
		Me.Font = GlobalLibrary.UserFont
		' With m_bEnabled still False here, this only disables the pad and button and loads the
		' point threshold.
		SetConfigurationOptions()

		Me.btnErase.Appearance.Image = SharedResourceHelper.Delete_Small
		Me.btnErase.Appearance.ImageHAlign = Infragistics.Win.HAlign.Center
		Me.btnErase.Appearance.ImageVAlign = Infragistics.Win.VAlign.Middle
	End Sub

	Private Sub CleanupResources()
		SetTabletState(False)

		Me.SignatureCapturePad.Dispose()
	End Sub

	Public Sub SetConfigurationOptions()
		Me.SuspendLayout()
		' Both controls are turned back on only after every setup call succeeds; if one throws,
		' the catch turns the tablet off and they stay disabled.
		Me.btnErase.Enabled = False
		Me.SignatureCapturePad.Enabled = False

		Try
			If m_bEnabled Then
                ' The tablet is set to state 0 before its settings change and set back to 1 once
                ' they are applied.
                Me.SignatureCapturePad.SetTabletState(0)
                Me.SignatureCapturePad.SetSigWindow(1, 0, 0, 0, 0)

                Dim rctBounds As Rectangle = ZenneRixData.GetClientSettings().Misc.GetSignatureTopazTabletBounds()
                Me.SignatureCapturePad.SetTabletXStart(rctBounds.Left)
                Me.SignatureCapturePad.SetTabletYStart(rctBounds.Top)
                Me.SignatureCapturePad.SetTabletXStop(rctBounds.Right)
                Me.SignatureCapturePad.SetTabletYStop(rctBounds.Bottom)
                ' Logical size is stop minus start, so bounds from 400 to 2400 give an X size of
                ' 2000.
                Me.SignatureCapturePad.SetTabletLogicalXSize(Me.SignatureCapturePad.GetTabletXStop() - Me.SignatureCapturePad.GetTabletXStart())
                Me.SignatureCapturePad.SetTabletLogicalYSize(Me.SignatureCapturePad.GetTabletYStop() - Me.SignatureCapturePad.GetTabletYStart())
                Me.SignatureCapturePad.SetTabletFilterPoints(4)
                Me.SignatureCapturePad.SetTabletTimingAdvance(4)
                Me.SignatureCapturePad.SetTabletBaudRate(19200)
                Me.SignatureCapturePad.SetTabletResolution(410)

                Dim sTabletType As String = ZenneRixData.GetClientSettings().Misc.SignatureTopazTabletType
                ' An empty or "hsb" type (any letter case) selects type 6; any other value leaves
                ' the pad's type as it was.
                If String.IsNullOrEmpty(sTabletType) OrElse String.Equals(sTabletType, "hsb", StringComparison.OrdinalIgnoreCase) Then
                    Me.SignatureCapturePad.SetTabletType(6)
                End If

                Me.SignatureCapturePad.SetTabletState(1)
				Me.SignatureCapturePad.SetLCDCaptureModeNew(CType(2, Topaz.LCDCaptureModes))
				Me.SignatureCapturePad.Update()

				Me.btnErase.Enabled = True
				Me.SignatureCapturePad.Enabled = True
			End If

            ' Read even when capture is off, but skipped if an earlier setup call throws.
            m_iNumberPoints = ZenneRixData.GetClientSettings().Misc.SignatureSensitivity

		Catch ex As Exception
			Me.SignatureCapturePad.SetTabletState(0)
		End Try

		Me.ResumeLayout(True)
	End Sub

	Private Sub EraseButton_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles btnErase.Click
		ClearTablet()
	End Sub

	Public Function GetImage() As System.Drawing.Image Implements Signature.ISigCapControl.GetImage
		' The image is sized to the on-screen pad control; without a signature the result is
		' Nothing.
		If Me.HasSignature Then
			Me.SignatureCapturePad.SetImageXSize(SignatureCapturePad.Width)
			Me.SignatureCapturePad.SetImageYSize(SignatureCapturePad.Height)
			Me.SignatureCapturePad.SetImagePenWidth(5)
			Me.SignatureCapturePad.SetImageFileFormat(0)
			Return Me.SignatureCapturePad.GetSigImage
		End If
		Return Nothing
	End Function

	Public ReadOnly Property HasSignature() As Boolean Implements Signature.ISigCapControl.HasSignature
        Get
            ' With a sensitivity of 20, 20 points is not a signature and 21 is.
            Return SigCapPadEnabled AndAlso SignatureCapturePad.NumberOfTabletPoints() > m_iNumberPoints
        End Get
    End Property

	Public Sub SetTabletState(bEnable As Boolean)
        If bEnable Then
            m_bEnabled = True
            SetConfigurationOptions()
        Else
            ' Disabling leaves m_bEnabled set, so SigCapPadEnabled reads False only through the
            ' tablet state.
            Me.SignatureCapturePad.SetTabletState(0)
        End If
    End Sub

	Public Property SigCapPadEnabled() As Boolean Implements Signature.ISigCapControl.SigCapPadEnabled
        Get
            ' When capture is switched off this reports False; otherwise it is True only while the
            ' tablet state is 1.
            Return m_bEnabled AndAlso Me.SignatureCapturePad.GetTabletState() = 1
        End Get
		Set
			m_bEnabled = Value

			' Enabling or disabling capture also enables or disables the whole control.
			Me.Enabled = m_bEnabled
            If Value Then
                SetConfigurationOptions()
            Else
                Me.SignatureCapturePad.SetTabletState(0)
            End If
        End Set
    End Property

	Public Sub ClearTablet() Implements Signature.ISigCapControl.ClearTablet
		Me.SignatureCapturePad.ClearSigWindow(1)
		Me.SignatureCapturePad.ClearTablet()
		Me.SignatureCapturePad.SetLCDCaptureMode(1)
		Me.SignatureCapturePad.SetLCDCaptureModeNew(CType(2, Topaz.LCDCaptureModes))
        ' Clearing also drops the signature held on the current asset manifest.
        AssetManifest.Current.Signature = Nothing
    End Sub

	Private Sub SignatureToolbarManager_ToolClick(sender As Object, e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles SignatureToolbarManager.ToolClick
		Select Case e.Tool.Key
			Case "Reset"
				Me.SetConfigurationOptions()
			Case "Clear"
				' Unlike ClearTablet, this leaves the signature window and the manifest's
				' signature untouched.
				Me.SignatureCapturePad.ClearTablet()
		End Select
	End Sub

End Class
