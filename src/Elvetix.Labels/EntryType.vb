''' <summary>
''' Stored as Short, so every member added here must fit in 16 bits; 0 means nothing is selected.
''' </summary>
Public Enum EntryType As Short
    ''' <summary>
    ''' No entry is currently selected (0)
    ''' </summary>
    Unspecified = 0
    ''' <summary>
    ''' Image entry is selected (1)
    ''' </summary>
    Image = 1
    ''' <summary>
    ''' Text entry is selected (2)
    ''' </summary>
    Text = 2
    ''' <summary>
    ''' Barcode entry is selected (3)
    ''' </summary>
    Barcode = 3
    ''' <summary>
    ''' Line entry is selected (4)
    ''' </summary>
    LineShape = 4
    ''' <summary>
    ''' Square entry is selected (5)
    ''' </summary>
    SquareShape = 5
    ''' <summary>
    ''' Circle entry is selected (6)
    ''' </summary>
    CircleShape = 6
    ''' <summary>
    ''' The names the designer (GalnoRel) and the label controls use for the same entries.
    ''' </summary>
    None = Unspecified
    BitMap = Image
    EXDraw_IMAGE = Image
    Label = Text
    TextField = Text
    EXDraw_TEXT = Text
    pdf417 = Barcode
    EXDraw_BARCODE = Barcode
    Line = LineShape
    EXDraw_LINE = LineShape
    Rectangle = SquareShape
    EXDraw_RECTANGLE = SquareShape
    Ellipse = CircleShape
    EXDraw_ELLIPSE = CircleShape
End Enum
