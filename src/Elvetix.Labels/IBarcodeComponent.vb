''' <summary>
''' Adds barcode settings to a label component, and SaveEntry writes them into the record's bc
''' fields and Reserved.
''' </summary>
Public Interface IBarcodeComponent
    Inherits ILabelComponent

    Property BarcodeShowBorder As Boolean
    Property BarcodeShowText As Boolean
    Property BarcodeIncludeChecksumDigit As Boolean
    Property BarcodeType As BarcodeType
    Property BarcodeData As String
    Property BarcodeCustomText As String
    Property BarWidth As Integer
    Property BarHeight As Integer
    Property ScaleFactor As Byte

End Interface
