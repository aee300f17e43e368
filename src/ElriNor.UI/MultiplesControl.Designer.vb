<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MultiplesControl
    Inherits ElriNor.Core.PickPanel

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
    Dim SpinEditorButton1 As Infragistics.Win.UltraWinEditors.SpinEditorButton = New Infragistics.Win.UltraWinEditors.SpinEditorButton("spinEdit")
        Me.neMultiples = New TalriTia.Infragistics.Win.Editors.IntegerTextEditor()
        CType(Me.neMultiples, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'neMultiples
        '
        Me.neMultiples.Dock = System.Windows.Forms.DockStyle.Top
        Me.neMultiples.Location = New System.Drawing.Point(0, 0)
        Me.neMultiples.MaxValue = 500
        Me.neMultiples.MinValue = 1
        Me.neMultiples.Name = "neMultiples"
        Me.neMultiples.NullText = "Multiples"
        Me.neMultiples.Size = New System.Drawing.Size(98, 21)
        Me.neMultiples.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.OnFocus
        Me.neMultiples.TabIndex = 14
        Me.neMultiples.Value = Nothing
        '
        'MultiplesControl
        '
        Me.Controls.Add(Me.neMultiples)
        Me.Size = New System.Drawing.Size(98, 28)
        CType(Me.neMultiples, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents neMultiples As TalriTia.Infragistics.Win.Editors.IntegerTextEditor

End Class
