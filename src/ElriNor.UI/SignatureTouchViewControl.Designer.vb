<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SignatureTouchViewControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            CleanupResources()
        Catch ex As Exception

        End Try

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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnClear = New Infragistics.Win.Misc.UltraButton()
        Me.pbSignature = New System.Windows.Forms.PictureBox()
        Me.btnAcquire = New Infragistics.Win.Misc.UltraButton()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.pbSignature, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 104.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.btnClear, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.pbSignature, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnAcquire, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 86.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(217, 129)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'btnClear
        '
        Me.btnClear.Location = New System.Drawing.Point(107, 89)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(98, 37)
        Me.btnClear.TabIndex = 2
        Me.btnClear.Text = "CLEAR"
        '
        'pbSignature
        '
        Me.pbSignature.BackColor = System.Drawing.Color.White
        Me.pbSignature.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TableLayoutPanel1.SetColumnSpan(Me.pbSignature, 2)
        Me.pbSignature.Location = New System.Drawing.Point(3, 3)
        Me.pbSignature.Name = "pbSignature"
        Me.pbSignature.Size = New System.Drawing.Size(200, 80)
        Me.pbSignature.TabIndex = 0
        Me.pbSignature.TabStop = False
        '
        'btnAcquire
        '
        Me.btnAcquire.Location = New System.Drawing.Point(3, 89)
        Me.btnAcquire.Name = "btnAcquire"
        Me.btnAcquire.Size = New System.Drawing.Size(98, 37)
        Me.btnAcquire.TabIndex = 1
        Me.btnAcquire.Text = "ACQUIRE"
        '
        'SignatureTouchViewControl
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "SignatureTouchViewControl"
        Me.Size = New System.Drawing.Size(217, 129)
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.pbSignature, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents pbSignature As System.Windows.Forms.PictureBox
    Friend WithEvents btnClear As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnAcquire As Infragistics.Win.Misc.UltraButton

End Class
