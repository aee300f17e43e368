<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SearchOutputControl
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
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.ImageOutputGroupBox = New Infragistics.Win.Misc.UltraGroupBox()
        Me.BarcodeImageCheckbox = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.BarcodeFontOutputBox = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.SignatureImageOutputBox = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.SnapshotImageOutputBox = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.OtherOutputGroupBox = New Infragistics.Win.Misc.UltraGroupBox()
        Me.cbFirstScanDate = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.DestinationNameOutputBox = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.EmailAddressOutputBox = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.OwnerIDOutputBox = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.DestinationIDOutputBox = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.CurrentIDOutputBox = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.HistoryVarGroupBox = New Infragistics.Win.Misc.UltraGroupBox()
        Me.RecipientLocationGroupBox = New Infragistics.Win.Misc.UltraGroupBox()
        Me.ItemVarGroupBox = New Infragistics.Win.Misc.UltraGroupBox()
        Me.GeneralOutputGroupBox = New Infragistics.Win.Misc.UltraGroupBox()
        Me.ClientTypeOutputBox = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.OwnerNameOutputBox = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.HParentOutputBox = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.HStatusOutputBox = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.HDateOutputBox = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.AssetIDOutputBox = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.CarrierOutputBox = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.IntraUserNameOutputBox = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.ClientNameOutputBox = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.CurrentNameOutputBox = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.InformationLabel = New Infragistics.Win.Misc.UltraLabel()
        CType(Me.ImageOutputGroupBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ImageOutputGroupBox.SuspendLayout()
        CType(Me.BarcodeImageCheckbox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarcodeFontOutputBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SignatureImageOutputBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SnapshotImageOutputBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OtherOutputGroupBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.OtherOutputGroupBox.SuspendLayout()
        CType(Me.cbFirstScanDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DestinationNameOutputBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmailAddressOutputBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OwnerIDOutputBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DestinationIDOutputBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CurrentIDOutputBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HistoryVarGroupBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RecipientLocationGroupBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemVarGroupBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GeneralOutputGroupBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GeneralOutputGroupBox.SuspendLayout()
        CType(Me.ClientTypeOutputBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OwnerNameOutputBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HParentOutputBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HStatusOutputBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HDateOutputBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AssetIDOutputBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CarrierOutputBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IntraUserNameOutputBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientNameOutputBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CurrentNameOutputBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ImageOutputGroupBox
        '
        Appearance5.BackColor = System.Drawing.Color.Transparent
        Me.ImageOutputGroupBox.ContentAreaAppearance = Appearance5
        Me.ImageOutputGroupBox.Controls.Add(Me.BarcodeImageCheckbox)
        Me.ImageOutputGroupBox.Controls.Add(Me.BarcodeFontOutputBox)
        Me.ImageOutputGroupBox.Controls.Add(Me.SignatureImageOutputBox)
        Me.ImageOutputGroupBox.Controls.Add(Me.SnapshotImageOutputBox)
        Me.ImageOutputGroupBox.Location = New System.Drawing.Point(15, 530)
        Me.ImageOutputGroupBox.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.ImageOutputGroupBox.Name = "ImageOutputGroupBox"
        Me.ImageOutputGroupBox.Size = New System.Drawing.Size(552, 59)
        Me.ImageOutputGroupBox.TabIndex = 10
        Me.ImageOutputGroupBox.Text = "Image Output"
        '
        'BarcodeImageCheckbox
        '
        Me.BarcodeImageCheckbox.Location = New System.Drawing.Point(409, 27)
        Me.BarcodeImageCheckbox.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.BarcodeImageCheckbox.Name = "BarcodeImageCheckbox"
        Me.BarcodeImageCheckbox.Size = New System.Drawing.Size(136, 23)
        Me.BarcodeImageCheckbox.TabIndex = 3
        Me.BarcodeImageCheckbox.Text = "Barcode (Image)"
        '
        'BarcodeFontOutputBox
        '
        Me.BarcodeFontOutputBox.Location = New System.Drawing.Point(260, 27)
        Me.BarcodeFontOutputBox.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.BarcodeFontOutputBox.Name = "BarcodeFontOutputBox"
        Me.BarcodeFontOutputBox.Size = New System.Drawing.Size(141, 23)
        Me.BarcodeFontOutputBox.TabIndex = 2
        Me.BarcodeFontOutputBox.Text = "Barcode (Font)"
        '
        'SignatureImageOutputBox
        '
        Me.SignatureImageOutputBox.Location = New System.Drawing.Point(12, 27)
        Me.SignatureImageOutputBox.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.SignatureImageOutputBox.Name = "SignatureImageOutputBox"
        Me.SignatureImageOutputBox.Size = New System.Drawing.Size(118, 23)
        Me.SignatureImageOutputBox.TabIndex = 0
        Me.SignatureImageOutputBox.Text = "Signature"
        '
        'SnapshotImageOutputBox
        '
        Me.SnapshotImageOutputBox.Location = New System.Drawing.Point(138, 27)
        Me.SnapshotImageOutputBox.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.SnapshotImageOutputBox.Name = "SnapshotImageOutputBox"
        Me.SnapshotImageOutputBox.Size = New System.Drawing.Size(114, 23)
        Me.SnapshotImageOutputBox.TabIndex = 1
        Me.SnapshotImageOutputBox.Text = "Photo"
        '
        'OtherOutputGroupBox
        '
        Appearance6.BackColor = System.Drawing.Color.Transparent
        Me.OtherOutputGroupBox.ContentAreaAppearance = Appearance6
        Me.OtherOutputGroupBox.Controls.Add(Me.cbFirstScanDate)
        Me.OtherOutputGroupBox.Controls.Add(Me.DestinationNameOutputBox)
        Me.OtherOutputGroupBox.Controls.Add(Me.EmailAddressOutputBox)
        Me.OtherOutputGroupBox.Controls.Add(Me.OwnerIDOutputBox)
        Me.OtherOutputGroupBox.Controls.Add(Me.DestinationIDOutputBox)
        Me.OtherOutputGroupBox.Controls.Add(Me.CurrentIDOutputBox)
        Me.OtherOutputGroupBox.Location = New System.Drawing.Point(15, 297)
        Me.OtherOutputGroupBox.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.OtherOutputGroupBox.Name = "OtherOutputGroupBox"
        Me.OtherOutputGroupBox.Size = New System.Drawing.Size(288, 233)
        Me.OtherOutputGroupBox.TabIndex = 9
        Me.OtherOutputGroupBox.Text = "Other Output"
        '
        'cbFirstScanDate
        '
        Me.cbFirstScanDate.Location = New System.Drawing.Point(12, 136)
        Me.cbFirstScanDate.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.cbFirstScanDate.Name = "cbFirstScanDate"
        Me.cbFirstScanDate.Size = New System.Drawing.Size(258, 23)
        Me.cbFirstScanDate.TabIndex = 8
        Me.cbFirstScanDate.Text = "First Scanned Date"
        '
        'DestinationNameOutputBox
        '
        Me.DestinationNameOutputBox.Location = New System.Drawing.Point(12, 46)
        Me.DestinationNameOutputBox.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.DestinationNameOutputBox.Name = "DestinationNameOutputBox"
        Me.DestinationNameOutputBox.Size = New System.Drawing.Size(258, 23)
        Me.DestinationNameOutputBox.TabIndex = 1
        Me.DestinationNameOutputBox.Text = "Destination Name"
        '
        'EmailAddressOutputBox
        '
        Me.EmailAddressOutputBox.Location = New System.Drawing.Point(12, 114)
        Me.EmailAddressOutputBox.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.EmailAddressOutputBox.Name = "EmailAddressOutputBox"
        Me.EmailAddressOutputBox.Size = New System.Drawing.Size(258, 23)
        Me.EmailAddressOutputBox.TabIndex = 7
        Me.EmailAddressOutputBox.Text = "E-Mail Address"
        '
        'OwnerIDOutputBox
        '
        Me.OwnerIDOutputBox.Location = New System.Drawing.Point(12, 69)
        Me.OwnerIDOutputBox.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.OwnerIDOutputBox.Name = "OwnerIDOutputBox"
        Me.OwnerIDOutputBox.Size = New System.Drawing.Size(258, 23)
        Me.OwnerIDOutputBox.TabIndex = 2
        Me.OwnerIDOutputBox.Text = "Owner ID"
        '
        'DestinationIDOutputBox
        '
        Me.DestinationIDOutputBox.Location = New System.Drawing.Point(12, 23)
        Me.DestinationIDOutputBox.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.DestinationIDOutputBox.Name = "DestinationIDOutputBox"
        Me.DestinationIDOutputBox.Size = New System.Drawing.Size(258, 23)
        Me.DestinationIDOutputBox.TabIndex = 0
        Me.DestinationIDOutputBox.Text = "Destination ID"
        '
        'CurrentIDOutputBox
        '
        Me.CurrentIDOutputBox.Location = New System.Drawing.Point(12, 91)
        Me.CurrentIDOutputBox.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.CurrentIDOutputBox.Name = "CurrentIDOutputBox"
        Me.CurrentIDOutputBox.Size = New System.Drawing.Size(258, 23)
        Me.CurrentIDOutputBox.TabIndex = 5
        Me.CurrentIDOutputBox.Text = "Current ID"
        '
        'HistoryVarGroupBox
        '
        Appearance7.BackColor = System.Drawing.Color.Transparent
        Me.HistoryVarGroupBox.ContentAreaAppearance = Appearance7
        Me.HistoryVarGroupBox.Location = New System.Drawing.Point(579, 292)
        Me.HistoryVarGroupBox.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.HistoryVarGroupBox.Name = "HistoryVarGroupBox"
        Me.HistoryVarGroupBox.Size = New System.Drawing.Size(258, 256)
        Me.HistoryVarGroupBox.TabIndex = 13
        Me.HistoryVarGroupBox.Text = "Notes Information"
        '
        'RecipientLocationGroupBox
        '
        Appearance11.BackColor = System.Drawing.Color.Transparent
        Me.RecipientLocationGroupBox.ContentAreaAppearance = Appearance11
        Me.RecipientLocationGroupBox.Location = New System.Drawing.Point(579, 32)
        Me.RecipientLocationGroupBox.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.RecipientLocationGroupBox.Name = "RecipientLocationGroupBox"
        Me.RecipientLocationGroupBox.Size = New System.Drawing.Size(258, 256)
        Me.RecipientLocationGroupBox.TabIndex = 12
        Me.RecipientLocationGroupBox.Text = "People/Place Info."
        '
        'ItemVarGroupBox
        '
        Appearance9.BackColor = System.Drawing.Color.Transparent
        Me.ItemVarGroupBox.ContentAreaAppearance = Appearance9
        Me.ItemVarGroupBox.Location = New System.Drawing.Point(309, 32)
        Me.ItemVarGroupBox.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.ItemVarGroupBox.Name = "ItemVarGroupBox"
        Me.ItemVarGroupBox.Size = New System.Drawing.Size(258, 498)
        Me.ItemVarGroupBox.TabIndex = 11
        Me.ItemVarGroupBox.Text = "ItemVar Information"
        '
        'GeneralOutputGroupBox
        '
        Appearance10.BackColor = System.Drawing.Color.Transparent
        Me.GeneralOutputGroupBox.ContentAreaAppearance = Appearance10
        Me.GeneralOutputGroupBox.Controls.Add(Me.ClientTypeOutputBox)
        Me.GeneralOutputGroupBox.Controls.Add(Me.OwnerNameOutputBox)
        Me.GeneralOutputGroupBox.Controls.Add(Me.HParentOutputBox)
        Me.GeneralOutputGroupBox.Controls.Add(Me.HStatusOutputBox)
        Me.GeneralOutputGroupBox.Controls.Add(Me.HDateOutputBox)
        Me.GeneralOutputGroupBox.Controls.Add(Me.AssetIDOutputBox)
        Me.GeneralOutputGroupBox.Controls.Add(Me.CarrierOutputBox)
        Me.GeneralOutputGroupBox.Controls.Add(Me.IntraUserNameOutputBox)
        Me.GeneralOutputGroupBox.Controls.Add(Me.ClientNameOutputBox)
        Me.GeneralOutputGroupBox.Controls.Add(Me.CurrentNameOutputBox)
        Me.GeneralOutputGroupBox.Location = New System.Drawing.Point(15, 32)
        Me.GeneralOutputGroupBox.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GeneralOutputGroupBox.Name = "GeneralOutputGroupBox"
        Me.GeneralOutputGroupBox.Size = New System.Drawing.Size(288, 261)
        Me.GeneralOutputGroupBox.TabIndex = 8
        Me.GeneralOutputGroupBox.Text = "General Output"
        '
        'ClientTypeOutputBox
        '
        Me.ClientTypeOutputBox.Location = New System.Drawing.Point(12, 183)
        Me.ClientTypeOutputBox.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.ClientTypeOutputBox.Name = "ClientTypeOutputBox"
        Me.ClientTypeOutputBox.Size = New System.Drawing.Size(258, 23)
        Me.ClientTypeOutputBox.TabIndex = 7
        Me.ClientTypeOutputBox.Text = "Last Scanned Client Type"
        '
        'OwnerNameOutputBox
        '
        Me.OwnerNameOutputBox.Location = New System.Drawing.Point(12, 46)
        Me.OwnerNameOutputBox.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.OwnerNameOutputBox.Name = "OwnerNameOutputBox"
        Me.OwnerNameOutputBox.Size = New System.Drawing.Size(258, 23)
        Me.OwnerNameOutputBox.TabIndex = 1
        Me.OwnerNameOutputBox.Text = "Owner Full Name"
        '
        'HParentOutputBox
        '
        Me.HParentOutputBox.Location = New System.Drawing.Point(12, 229)
        Me.HParentOutputBox.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.HParentOutputBox.Name = "HParentOutputBox"
        Me.HParentOutputBox.Size = New System.Drawing.Size(258, 23)
        Me.HParentOutputBox.TabIndex = 9
        Me.HParentOutputBox.Text = "Parent Package #"
        '
        'HStatusOutputBox
        '
        Me.HStatusOutputBox.Location = New System.Drawing.Point(12, 69)
        Me.HStatusOutputBox.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.HStatusOutputBox.Name = "HStatusOutputBox"
        Me.HStatusOutputBox.Size = New System.Drawing.Size(258, 23)
        Me.HStatusOutputBox.TabIndex = 2
        Me.HStatusOutputBox.Text = "Status"
        '
        'HDateOutputBox
        '
        Me.HDateOutputBox.Location = New System.Drawing.Point(12, 91)
        Me.HDateOutputBox.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.HDateOutputBox.Name = "HDateOutputBox"
        Me.HDateOutputBox.Size = New System.Drawing.Size(258, 23)
        Me.HDateOutputBox.TabIndex = 3
        Me.HDateOutputBox.Text = "Last Scan Date"
        '
        'AssetIDOutputBox
        '
        Me.AssetIDOutputBox.Location = New System.Drawing.Point(12, 23)
        Me.AssetIDOutputBox.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.AssetIDOutputBox.Name = "AssetIDOutputBox"
        Me.AssetIDOutputBox.Size = New System.Drawing.Size(258, 23)
        Me.AssetIDOutputBox.TabIndex = 0
        Me.AssetIDOutputBox.Text = "Package #"
        '
        'CarrierOutputBox
        '
        Me.CarrierOutputBox.Location = New System.Drawing.Point(12, 114)
        Me.CarrierOutputBox.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.CarrierOutputBox.Name = "CarrierOutputBox"
        Me.CarrierOutputBox.Size = New System.Drawing.Size(258, 23)
        Me.CarrierOutputBox.TabIndex = 4
        Me.CarrierOutputBox.Text = "Carrier"
        '
        'IntraUserNameOutputBox
        '
        Me.IntraUserNameOutputBox.Location = New System.Drawing.Point(12, 160)
        Me.IntraUserNameOutputBox.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.IntraUserNameOutputBox.Name = "IntraUserNameOutputBox"
        Me.IntraUserNameOutputBox.Size = New System.Drawing.Size(258, 23)
        Me.IntraUserNameOutputBox.TabIndex = 6
        Me.IntraUserNameOutputBox.Text = "Last Scanned by"
        '
        'ClientNameOutputBox
        '
        Me.ClientNameOutputBox.Location = New System.Drawing.Point(12, 206)
        Me.ClientNameOutputBox.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.ClientNameOutputBox.Name = "ClientNameOutputBox"
        Me.ClientNameOutputBox.Size = New System.Drawing.Size(258, 23)
        Me.ClientNameOutputBox.TabIndex = 8
        Me.ClientNameOutputBox.Text = "Last Scanned Client Name"
        '
        'CurrentNameOutputBox
        '
        Me.CurrentNameOutputBox.Location = New System.Drawing.Point(12, 137)
        Me.CurrentNameOutputBox.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.CurrentNameOutputBox.Name = "CurrentNameOutputBox"
        Me.CurrentNameOutputBox.Size = New System.Drawing.Size(258, 23)
        Me.CurrentNameOutputBox.TabIndex = 3
        Me.CurrentNameOutputBox.Text = "Current Location"
        '
        'InformationLabel
        '
        Appearance8.TextHAlignAsString = "Center"
        Appearance8.TextVAlignAsString = "Middle"
        Me.InformationLabel.Appearance = Appearance8
        Me.InformationLabel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.InformationLabel.Location = New System.Drawing.Point(15, 0)
        Me.InformationLabel.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.InformationLabel.Name = "InformationLabel"
        Me.InformationLabel.Size = New System.Drawing.Size(828, 26)
        Me.InformationLabel.TabIndex = 7
        Me.InformationLabel.Text = "Checked Boxes will show that field in the item output"
        '
        'SearchOutputControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ImageOutputGroupBox)
        Me.Controls.Add(Me.OtherOutputGroupBox)
        Me.Controls.Add(Me.HistoryVarGroupBox)
        Me.Controls.Add(Me.RecipientLocationGroupBox)
        Me.Controls.Add(Me.ItemVarGroupBox)
        Me.Controls.Add(Me.GeneralOutputGroupBox)
        Me.Controls.Add(Me.InformationLabel)
        Me.Name = "SearchOutputControl"
        Me.Size = New System.Drawing.Size(860, 682)
        CType(Me.ImageOutputGroupBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ImageOutputGroupBox.ResumeLayout(False)
        CType(Me.BarcodeImageCheckbox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarcodeFontOutputBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SignatureImageOutputBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SnapshotImageOutputBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OtherOutputGroupBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.OtherOutputGroupBox.ResumeLayout(False)
        CType(Me.cbFirstScanDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DestinationNameOutputBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmailAddressOutputBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OwnerIDOutputBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DestinationIDOutputBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CurrentIDOutputBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HistoryVarGroupBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RecipientLocationGroupBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemVarGroupBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GeneralOutputGroupBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GeneralOutputGroupBox.ResumeLayout(False)
        CType(Me.ClientTypeOutputBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OwnerNameOutputBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HParentOutputBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HStatusOutputBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HDateOutputBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AssetIDOutputBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CarrierOutputBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IntraUserNameOutputBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientNameOutputBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CurrentNameOutputBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ImageOutputGroupBox As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents BarcodeFontOutputBox As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents SignatureImageOutputBox As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents SnapshotImageOutputBox As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents OtherOutputGroupBox As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents DestinationNameOutputBox As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents EmailAddressOutputBox As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents OwnerIDOutputBox As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents DestinationIDOutputBox As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents CurrentIDOutputBox As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents HistoryVarGroupBox As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents RecipientLocationGroupBox As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents ItemVarGroupBox As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents GeneralOutputGroupBox As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents ClientTypeOutputBox As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents OwnerNameOutputBox As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents HParentOutputBox As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents HStatusOutputBox As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents HDateOutputBox As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents AssetIDOutputBox As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents CarrierOutputBox As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents IntraUserNameOutputBox As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents ClientNameOutputBox As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents CurrentNameOutputBox As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents InformationLabel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents BarcodeImageCheckbox As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbFirstScanDate As Infragistics.Win.UltraWinEditors.UltraCheckEditor
End Class
