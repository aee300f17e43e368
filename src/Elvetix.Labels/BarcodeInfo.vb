' Shows a label barcode as a picture control that builds its own image only when needed. Most
' appearance setters compare the new value with the current one and set the dirty flag only on a
' change. UpdateBarcodeImage runs on every paint and on Refresh, but it rebuilds only while that
' flag is set. A rebuild picks a renderer by barcode type, rotates the result and swaps it into
' the control's Image. FromBinaryEntry fills an instance from a stored entry, and Clone with
' SetProperties copies the settings onto a new instance.
Imports System.Drawing.Imaging
Imports TalriTia.Core
Imports TalriTia.Core.StringEx
Imports TalriTia.Windows
Imports iTextSharp.text.pdf


<CLSCompliant(False)>
Public Class BarcodeInfo
    Implements IBarcodeComponent

    Private _barcode As Barcode128
    ''' <summary>
    ''' Starts True, so the first paint always builds an image even if no setter has changed
    ''' anything.
    ''' </summary>
    Private _bIsDirty As Boolean = True
    Private _barcodeType As BarcodeType
    Private _barcodeData As String = String.Empty
    Private _alternateText As String = String.Empty
    Private _bShowText As Boolean
    Private _rotateAngle As Short
    Private _barcodeTextFont As Font
    Private _barHeight As Integer
    Private _bCreateBorder As Boolean = False
    Private _bGenerateChecksum As Boolean
    ''' <summary>
    ''' Pixel size of one module for the bitmaps drawn from a ZXing matrix. For PDF417, a value of 0
    ''' or 1 selects the iTextSharp renderer instead.
    ''' </summary>
    Private _scaleFactor As Byte
    Private _overrideUpdate As Boolean = False

    ''' <summary>
    ''' The bitmap currently shown. It is disposed whenever a rebuilt image replaces it.
    ''' </summary>
    Private _bcImage As Bitmap

    ''' <summary>
    ''' Defaults are applied through the property setters. Font takes the base control's font
    ''' because this class's Font property hides the base one and would otherwise start as Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        SizeMode = PictureBoxSizeMode.AutoSize
        BarcodeType = BarcodeType.Code128
        Font = MyBase.Font
        BarHeight = 38
    End Sub

    ''' <summary>
    ''' Template entries resolve MapTo from the key held in the entry's Text. ScaleFactor is read
    ''' from the Reserved field, and the z-order is read from TopMost.
    ''' </summary>
    Public Shared Function FromBinaryEntry(ibl As IBLEntry) As BarcodeInfo
        Dim bc As New BarcodeInfo
        With bc
            .IsTemplate = ibl.Template
            If .IsTemplate Then
                .MapTo = LabelField.GetLabelFieldFromKey(ibl.Text)
            End If
            .BarcodeData = ibl.bcBarcodeValue
            ' A numeric bcType string is turned into the enum value with that number, so "3"
            ' becomes member 3. Any non-numeric text falls back to Code128.
            If StringEx.IsNumeric(ibl.bcType) Then
                .BarcodeType = Convert.ToInt32(ibl.bcType)
            Else
                .BarcodeType = BarcodeType.Code128
            End If
            .BarHeight = Convert.ToInt32(ibl.bcHeight)
            .BarWidth = ibl.bcWidth
            .BarcodeCustomText = ibl.bcCustomText
            .BarcodeIncludeChecksumDigit = ibl.bcCheckSum
            .Location = New Point(ibl.LocX, ibl.LocY)
            .Name = ibl.Name
            .Rotation = ibl.Rotate
            .BarcodeShowText = ibl.bcShowText
            .BarcodeShowBorder = ibl.bcBorder
            .ScaleFactor = ibl.Reserved
            .TabIndex = 0
            .InitialZIndex = ibl.TopMost
            .Font = New Font(ibl.FontName, ibl.FontSize, CType(ibl.FontStyle, FontStyle))
        End With
        Return bc
    End Function

    ''' <summary>
    ''' Rebuilds only while dirty. The one Barcode variable stays Nothing for the ZXing and PDF417
    ''' branches, so the Barcode128 settings block applies only to the Case Else path.
    ''' </summary>
    Private Sub UpdateBarcodeImage()
        If Not _bIsDirty Then Return

        Dim backColor As Color = Color.White
        Dim frgColor As Color = Color.Black

        ' pick barcode choice from pdf417 to use below
        Dim bc As Barcode = Nothing


        Dim bcImg As Bitmap = Nothing


        Select Case BarcodeType
            Case BarcodeType.PDF417
                ' A scale of 0 or 1 uses iTextSharp's own module size. Any larger value draws the
                ' ZXing matrix with explicit pixel scaling through CreateBitmap.
                If ScaleFactor <= 1 Then
                    Dim itextBarcode As New iTextSharp.text.pdf.BarcodePDF417
                    itextBarcode.SetText(BarcodeData)
                    bcImg = itextBarcode.CreateDrawingImage(frgColor, backColor)
                Else
                    Dim writer As New ZXing.BarcodeWriter
                    writer.Format = ZXing.BarcodeFormat.PDF_417
                    Dim options As New ZXing.PDF417.PDF417EncodingOptions
                    options.Margin = 0
                    writer.Options = options
                    ' Empty or missing data is replaced with fixed placeholder text, so the
                    ' encoder always gets non-empty content.
                    Dim bm = writer.Encode(If(String.IsNullOrEmpty(BarcodeData), "No Data", BarcodeData))
                    bcImg = CreateBitmap(bm, ScaleFactor)
                End If
            Case BarcodeType.QR_Code
                Dim writer As New ZXing.BarcodeWriter
                writer.Format = ZXing.BarcodeFormat.QR_CODE
                Dim options As New ZXing.QrCode.QrCodeEncodingOptions
                options.Margin = 0
                writer.Options = options
                Dim bm = writer.Encode(If(String.IsNullOrEmpty(BarcodeData), "No Data", BarcodeData))
                ' A ScaleFactor of 0 is raised to 1, because scaling the matrix by 0 would ask for
                ' a 0×0 bitmap.
                bcImg = CreateBitmap(bm, If(ScaleFactor > 0, ScaleFactor, 1))
            Case BarcodeType.CODE_39
                Dim writer As New ZXing.BarcodeWriter
                writer.Format = ZXing.BarcodeFormat.AZTEC
                Dim options As New ZXing.QrCode.QrCodeEncodingOptions
                options.Margin = 0
                writer.Options = options
                Dim bm = writer.Encode(If(String.IsNullOrEmpty(BarcodeData), "No Data", BarcodeData))
                bcImg = CreateBitmap(bm, If(ScaleFactor > 0, ScaleFactor, 1))
            ' Every other type value, including Code128, is drawn with iTextSharp's Barcode128.
            Case Else
                bc = New Barcode128
        End Select

        ' Checksum, human-readable text, alternate text, bar height and font apply only on this
        ' path. The 2D branches ignore them.
        If bc IsNot Nothing Then
            bc.GenerateChecksum = BarcodeIncludeChecksumDigit
            bc.Code = BarcodeData
            bc.ShowText = BarcodeShowText
            bc.AltText = BarcodeCustomText
            bc.BarHeight = BarHeight
            bc.Font = Font
            bcImg = bc.CreateDrawingImage(frgColor, backColor)
        End If

        Dim mode As RotateFlipType = RotateFlipType.RotateNoneFlipNone
        ' Only 0, 90, 180 and 270 change the image. Any other angle leaves it unrotated.
        Select Case Rotation
            Case 90
                mode = RotateFlipType.Rotate90FlipNone
            Case 180
                mode = RotateFlipType.Rotate180FlipNone
            Case 270
                mode = RotateFlipType.Rotate270FlipNone
            Case 0
                'No need to rotate
            Case Else
                'namely an undefined rotation
                'We should throw an error here; but on runtime it makes no sense, we will do nothing
        End Select

        ' RotateFlip changes bcImg in place. A 90 or 270 turn swaps its width and height, and
        ' AutoSize below then resizes the control to match.
        If mode <> RotateFlipType.RotateNoneFlipNone Then
            bcImg.RotateFlip(mode)
        End If

        ' The control stops referencing the old bitmap before that bitmap is disposed, so it never
        ' paints a disposed image.
        If (Image IsNot Nothing) Then
            Image = Nothing
        End If
        If _bcImage IsNot Nothing Then
            _bcImage.Dispose() : _bcImage = Nothing
        End If
        _bcImage = bcImg
        MyBase.SizeMode = PictureBoxSizeMode.AutoSize
        MyBase.Image = _bcImage
        ' The flag is cleared only after the new image is installed. If an encoder throws first,
        ' the control stays dirty and retries on the next paint.
        _bIsDirty = False
    End Sub

    ''' <summary>
    ''' Each matrix module becomes a scale-by-scale block of pixels. For example, a 21×21 matrix at
    ''' scale 3 gives a 63×63 bitmap, and pixel (7,4) reads module (2,1).
    ''' </summary>
    Private Function CreateBitmap(bitMatrix As ZXing.Common.BitMatrix, Optional scale As Integer = 2) As Bitmap
        Dim height = (bitMatrix.Height * scale)
        Dim Width = (bitMatrix.Width * scale)
        ' 32 bpp ARGB: libgdiplus (Mono) can't draw on a 16 bpp bitmap (Graphics.FromImage fails)
        ' and corrupts its heap rotating a 24 or 32 bpp RGB one (RotateFlip).
        Dim bitmap As Bitmap = New Bitmap(Width, height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        Using graphics As Graphics = System.Drawing.Graphics.FromImage(bitmap)
            graphics.Clear(Color.White)
        End Using
        For x As Integer = 0 To Width - 1
            For y As Integer = 0 To height - 1
                Dim unscaledX As Integer = x \ scale
                Dim unscaledY As Integer = y \ scale
                ' Only set modules are painted black. Cleared modules keep the white fill from the
                ' Clear above.
                If bitMatrix(unscaledX, unscaledY) Then bitmap.SetPixel(x, y, System.Drawing.Color.Black)
            Next
        Next
        Return bitmap
    End Function

    Private Function GetBarcodeImage() As Bitmap
        Dim bc As Bitmap = _barcode.CreateDrawingImage(Color.Black, Color.White)
        bc.MakeTransparent(bc.GetPixel(1, 1))
        Return bc
    End Function


    ''' <summary>
    ''' Typed shortcut for Clone.
    ''' </summary>
    Public ReadOnly Property Copy As BarcodeInfo
        Get
            Return CType(Clone(), BarcodeInfo)
        End Get
    End Property

    ''' <summary>
    ''' The new instance starts from constructor defaults, and SetProperties then overwrites the
    ''' copied settings. Font, Description and InitialZIndex are not copied, so the clone keeps its
    ''' defaults for those.
    ''' </summary>
    Public Function Clone() As Object Implements IBarcodeComponent.Clone
        Dim dst As New BarcodeInfo
        SetProperties(dst)
        Return dst
    End Function

    ''' <summary>
    ''' Nothing raises ArgumentNullException, and an object that is not an IBarcodeComponent raises
    ''' ArgumentException. After the checks the target is cast to BarcodeInfo, and each assignment
    ''' goes through a setter, so the target is marked dirty wherever a value differs.
    ''' </summary>
    Public Sub SetProperties(ByVal dst As Object) Implements IBarcodeComponent.SetProperties
        If dst Is Nothing Then Throw New ArgumentNullException("dst")
        If Not TypeOf dst Is IBarcodeComponent Then Throw New ArgumentException("Must be an IBarcodeComponent type.")
        Dim target As BarcodeInfo = CType(dst, BarcodeInfo)
        target.BarcodeType = BarcodeType
        target.BarcodeData = BarcodeData
        target.Rotation = Rotation
        target.BarHeight = BarHeight
        target.BarWidth = BarWidth
        target.BarcodeShowBorder = BarcodeShowBorder
        target.BarcodeShowText = BarcodeShowText
        target.BarcodeIncludeChecksumDigit = BarcodeIncludeChecksumDigit
        target.BarcodeCustomText = BarcodeCustomText
        target.IsTemplate = IsTemplate
        target.MapTo = MapTo
        target.Name = Name
        target.Location = Location
        target.ScaleFactor = ScaleFactor
    End Sub

    Public Property BarcodeCustomText As String Implements IBarcodeComponent.BarcodeCustomText
        Get
            Return _alternateText
        End Get
        Set(value As String)
            ' Equal values return early to avoid a needless rebuild. String.Equals treats Nothing
            ' and an empty string as different, so switching between them still marks the control
            ' dirty.
            If String.Equals(value, BarcodeCustomText) Then Return
            _alternateText = value
            _bIsDirty = True
        End Set
    End Property

    Public Property BarcodeData As String Implements IBarcodeComponent.BarcodeData
        Get
            Return _barcodeData
        End Get
        Set(value As String)
            If String.Equals(BarcodeData, value) Then Return
            _barcodeData = value
            _bIsDirty = True
        End Set
    End Property

    Public Property BarcodeIncludeChecksumDigit As Boolean Implements IBarcodeComponent.BarcodeIncludeChecksumDigit
        Get
            Return _bGenerateChecksum
        End Get
        Set(value As Boolean)
            If value = BarcodeIncludeChecksumDigit Then Return
            _bGenerateChecksum = value
            _bIsDirty = True
        End Set
    End Property

    Public Property BarcodeShowBorder As Boolean Implements IBarcodeComponent.BarcodeShowBorder
        Get
            Return _bCreateBorder
        End Get
        Set(value As Boolean)
            If BarcodeShowBorder = value Then Return
            _bCreateBorder = value
            _bIsDirty = True
        End Set
    End Property

    Public Property BarcodeShowText As Boolean Implements IBarcodeComponent.BarcodeShowText
        Get
            Return _bShowText
        End Get
        Set(value As Boolean)
            If BarcodeShowText = value Then Return
            _bShowText = value
            _bIsDirty = True
        End Set
    End Property

    Public Property BarcodeType As BarcodeType Implements IBarcodeComponent.BarcodeType
        Get
            Return _barcodeType
        End Get
        Set(value As BarcodeType)
            If Me.BarcodeType = value Then Return
            _barcodeType = value
            _bIsDirty = True
        End Set
    End Property

    Public Property BarHeight As Integer Implements IBarcodeComponent.BarHeight
        Get
            Return _barHeight
        End Get
        Set(value As Integer)
            If BarHeight = value Then Return
            _barHeight = value
            _bIsDirty = True
        End Set
    End Property

    Public Property BarWidth As Integer Implements IBarcodeComponent.BarWidth
        Get
            Return 0
        End Get
        Set(value As Integer)
            _bIsDirty = True
        End Set
    End Property

    ''' <summary>
    ''' Forces a rebuild even when no setter changed anything, then lets the base control repaint.
    ''' </summary>
    Public Overrides Sub Refresh()
        _bIsDirty = True
        UpdateBarcodeImage()
        MyBase.Refresh()
    End Sub

    ''' <summary>
    ''' The image is refreshed before the base paint, so changes made since the last paint appear in
    ''' this same paint.
    ''' </summary>
    Protected Overrides Sub OnPaint(pe As PaintEventArgs)
        UpdateBarcodeImage()
        MyBase.OnPaint(pe)
    End Sub

    Public Property Description As String Implements IBarcodeComponent.Description
        Get
            Return _Description
        End Get
        Set(value As String)
            _Description = value
        End Set
    End Property
    Dim _Description As String

    ''' <summary>
    ''' Overloads hides the base control's Font, so the base font is left unchanged. Unlike the
    ''' other setters, this one marks the control dirty on every assignment, even when the font is
    ''' the same.
    ''' </summary>
    Public Overloads Property Font As Font Implements IBarcodeComponent.Font
        Get
            Return _barcodeTextFont
        End Get
        Set(value As Font)
            _barcodeTextFont = value
            _bIsDirty = True
        End Set
    End Property

    Public Property IsTemplate As Boolean Implements IBarcodeComponent.IsTemplate
        Get
            Return _IsTemplate
        End Get
        Set(value As Boolean)
            _IsTemplate = value
        End Set
    End Property
    Dim _IsTemplate As Boolean

    ''' <summary>
    ''' Alias for the control's Name, which FromBinaryEntry fills from the stored entry.
    ''' </summary>
    Public Overloads Property Key As String Implements IBarcodeComponent.Key
        Get
            Return Name
        End Get
        Set(value As String)
            Name = value
        End Set
    End Property

    ''' <summary>
    ''' Location and Size pass straight through to the control. With AutoSize on, the control's size
    ''' follows the rendered bitmap.
    ''' </summary>
    Public Overloads Property Location As Point Implements IBarcodeComponent.Location
        Get
            Return MyBase.Location
        End Get
        Set(value As Point)
            MyBase.Location = value
        End Set
    End Property

    Public Property MapTo As LabelField Implements IBarcodeComponent.MapTo
        Get
            Return _MapTo
        End Get
        Set(value As LabelField)
            _MapTo = value
        End Set
    End Property
    Dim _MapTo As LabelField

    Public Property Rotation As Short Implements IBarcodeComponent.Rotation
        Get
            Return _rotateAngle
        End Get
        Set(value As Short)
            If Rotation = value Then Return
            _rotateAngle = value
            _bIsDirty = True
        End Set
    End Property

    Public Overloads Property Size As Size Implements IBarcodeComponent.Size
        Get
            Return MyBase.Size
        End Get
        Set(value As Size)
            MyBase.Size = value
        End Set
    End Property

    Public ReadOnly Property Type As EntryType Implements IBarcodeComponent.Type
        Get
            Return EntryType.pdf417
        End Get
    End Property

    Public Property ScaleFactor As Byte Implements IBarcodeComponent.ScaleFactor
        Get
            Return _scaleFactor
        End Get
        Set(value As Byte)
            If ScaleFactor = value Then Return
            _scaleFactor = value
            _bIsDirty = True
        End Set
    End Property

    ''' <summary>
    ''' Not used in rendering. FromBinaryEntry sets it from the entry's TopMost value.
    ''' </summary>
    Public Property InitialZIndex As Integer Implements IBarcodeComponent.InitialZIndex
End Class
