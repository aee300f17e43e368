''' <summary>
''' A label component with text and its alignment inside its bounds.
''' </summary>
Public Interface ITextComponent
    Inherits ILabelComponent

    Property TextAlignment As ContentAlignment
    Property Text As String

End Interface
