''' <summary>
''' Default is a Visual Basic keyword, so that member is written in brackets.
''' </summary>
Public Enum BarcodeType As Integer
    ''' <summary>
    ''' The default barcode type (0)
    ''' </summary>
    [Default] = 0
    ''' <summary>
    ''' The Code-128 barcode type (1)
    ''' </summary>
    Code128 = 1
    ''' <summary>
    ''' The PDF417 barcode type (2)
    ''' </summary>
    PDF417 = 2
    ''' <summary>
    ''' The QR-Code barcode type (3)
    ''' </summary>
    QrCode = 3
    ''' <summary>
    ''' The Aztec barcode type (4)
    ''' </summary>
    Aztec = 4
    ''' <summary>
    ''' The names the designer and the converters use. Code 128 is printed for the default type
    ''' (Codabar, Code39Checksum) and for Code128 (Code39); CODE_39 is drawn and printed as Aztec.
    ''' </summary>
    Codabar = [Default]
    Code39Checksum = [Default]
    Code_128 = Code128
    Code39 = Code128
    PDF_417 = PDF417
    QR_Code = QrCode
    CODE_39 = Aztec
End Enum
