<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LockedRecipientControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.lblRecipient = New Infragistics.Win.Misc.UltraLabel()
        Me.lblLock = New Infragistics.Win.Misc.UltraLabel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnUnlock = New Infragistics.Win.Misc.UltraButton()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblRecipient
        '
        Appearance1.FontData.SizeInPoints = 14.0!
        Appearance1.ImageHAlign = Infragistics.Win.HAlign.Right
        Appearance1.ImageVAlign = Infragistics.Win.VAlign.Middle
        Appearance1.TextHAlignAsString = "Right"
        Appearance1.TextVAlignAsString = "Middle"
        Me.lblRecipient.Appearance = Appearance1
        Me.lblRecipient.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblRecipient.Location = New System.Drawing.Point(109, 0)
        Me.lblRecipient.Name = "lblRecipient"
        Me.lblRecipient.Size = New System.Drawing.Size(399, 38)
        Me.lblRecipient.TabIndex = 0
        Me.lblRecipient.Text = "<RecipientName>"
        '
        'lblLock
        '
        Appearance2.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance2.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.lblLock.Appearance = Appearance2
        Me.lblLock.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblLock.Location = New System.Drawing.Point(0, 0)
        Me.lblLock.Name = "lblLock"
        Me.lblLock.Size = New System.Drawing.Size(40, 38)
        Me.lblLock.TabIndex = 1
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.btnUnlock, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(40, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(69, 38)
        Me.TableLayoutPanel1.TabIndex = 2
        '
        'btnUnlock
        '
        Me.btnUnlock.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUnlock.Location = New System.Drawing.Point(3, 7)
        Me.btnUnlock.Name = "btnUnlock"
        Me.btnUnlock.Size = New System.Drawing.Size(63, 23)
        Me.btnUnlock.TabIndex = 0
        Me.btnUnlock.Text = "Unlock"
        '
        'LockedRecipientControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.lblRecipient)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.lblLock)
        Me.Name = "LockedRecipientControl"
        Me.Size = New System.Drawing.Size(508, 38)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblRecipient As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblLock As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents btnUnlock As Infragistics.Win.Misc.UltraButton
End Class
