''' <summary>
''' A label component whose picture is saved as a PNG blob.
''' </summary>
Public Interface IImageComponent
    Inherits ILabelComponent

    Property Image As Image

End Interface
