<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SystemOptions
    Inherits ElriNor.UI.BaseOption

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Tconf1Label As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Tconf2Label As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Tconf3Label As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Tconf4Label As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents SigPadLink As System.Windows.Forms.LinkLabel
    Friend WithEvents WebCamLink As System.Windows.Forms.LinkLabel
    Friend WithEvents PrinterLink As System.Windows.Forms.LinkLabel
    Friend WithEvents LoginLink As System.Windows.Forms.LinkLabel

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.Tconf1Label = New Infragistics.Win.Misc.UltraLabel()
        Me.Tconf2Label = New Infragistics.Win.Misc.UltraLabel()
        Me.Tconf3Label = New Infragistics.Win.Misc.UltraLabel()
        Me.Tconf4Label = New Infragistics.Win.Misc.UltraLabel()
        Me.SigPadLink = New System.Windows.Forms.LinkLabel()
        Me.WebCamLink = New System.Windows.Forms.LinkLabel()
        Me.PrinterLink = New System.Windows.Forms.LinkLabel()
        Me.LoginLink = New System.Windows.Forms.LinkLabel()
        Me.SuspendLayout()
        '
        'Tconf1Label
        '
        Appearance1.TextVAlignAsString = "Middle"
        Me.Tconf1Label.Appearance = Appearance1
        Me.Tconf1Label.Location = New System.Drawing.Point(44, 228)
        Me.Tconf1Label.Name = "Tconf1Label"
        Me.Tconf1Label.Size = New System.Drawing.Size(164, 23)
        Me.Tconf1Label.TabIndex = 0
        Me.Tconf1Label.Text = "To configure the Signature Pad, "
        '
        'Tconf2Label
        '
        Appearance2.TextVAlignAsString = "Middle"
        Me.Tconf2Label.Appearance = Appearance2
        Me.Tconf2Label.Location = New System.Drawing.Point(48, 260)
        Me.Tconf2Label.Name = "Tconf2Label"
        Me.Tconf2Label.Size = New System.Drawing.Size(156, 23)
        Me.Tconf2Label.TabIndex = 1
        Me.Tconf2Label.Text = "To configure the web camera,"
        '
        'Tconf3Label
        '
        Appearance3.TextVAlignAsString = "Middle"
        Me.Tconf3Label.Appearance = Appearance3
        Me.Tconf3Label.Location = New System.Drawing.Point(64, 292)
        Me.Tconf3Label.Name = "Tconf3Label"
        Me.Tconf3Label.Size = New System.Drawing.Size(124, 23)
        Me.Tconf3Label.TabIndex = 2
        Me.Tconf3Label.Text = "To configure the printer,"
        '
        'Tconf4Label
        '
        Appearance4.TextVAlignAsString = "Middle"
        Me.Tconf4Label.Appearance = Appearance4
        Me.Tconf4Label.Location = New System.Drawing.Point(12, 324)
        Me.Tconf4Label.Name = "Tconf4Label"
        Me.Tconf4Label.Size = New System.Drawing.Size(224, 23)
        Me.Tconf4Label.TabIndex = 3
        Me.Tconf4Label.Text = "To configure login and connection settings,"
        '
        'SigPadLink
        '
        Me.SigPadLink.Location = New System.Drawing.Point(208, 228)
        Me.SigPadLink.Name = "SigPadLink"
        Me.SigPadLink.Size = New System.Drawing.Size(56, 23)
        Me.SigPadLink.TabIndex = 4
        Me.SigPadLink.TabStop = True
        Me.SigPadLink.Text = "click here"
        Me.SigPadLink.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.SigPadLink.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'WebCamLink
        '
        Me.WebCamLink.Location = New System.Drawing.Point(200, 260)
        Me.WebCamLink.Name = "WebCamLink"
        Me.WebCamLink.Size = New System.Drawing.Size(56, 23)
        Me.WebCamLink.TabIndex = 5
        Me.WebCamLink.TabStop = True
        Me.WebCamLink.Text = "click here"
        Me.WebCamLink.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.WebCamLink.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'PrinterLink
        '
        Me.PrinterLink.Location = New System.Drawing.Point(188, 292)
        Me.PrinterLink.Name = "PrinterLink"
        Me.PrinterLink.Size = New System.Drawing.Size(56, 23)
        Me.PrinterLink.TabIndex = 6
        Me.PrinterLink.TabStop = True
        Me.PrinterLink.Text = "click here"
        Me.PrinterLink.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.PrinterLink.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'LoginLink
        '
        Me.LoginLink.Location = New System.Drawing.Point(232, 324)
        Me.LoginLink.Name = "LoginLink"
        Me.LoginLink.Size = New System.Drawing.Size(56, 23)
        Me.LoginLink.TabIndex = 7
        Me.LoginLink.TabStop = True
        Me.LoginLink.Text = "click here"
        Me.LoginLink.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LoginLink.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'SystemOptions
        '
        Me.Controls.Add(Me.LoginLink)
        Me.Controls.Add(Me.PrinterLink)
        Me.Controls.Add(Me.WebCamLink)
        Me.Controls.Add(Me.SigPadLink)
        Me.Controls.Add(Me.Tconf4Label)
        Me.Controls.Add(Me.Tconf3Label)
        Me.Controls.Add(Me.Tconf2Label)
        Me.Controls.Add(Me.Tconf1Label)
        Me.Name = "SystemOptions"
        Me.ResumeLayout(False)

    End Sub
End Class
