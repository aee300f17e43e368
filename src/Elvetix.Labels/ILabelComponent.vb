''' <summary>
''' Common contract for label elements: placement, font, rotation, template mapping, and copying
''' these settings onto another component through SetProperties.
''' </summary>
Public Interface ILabelComponent
    Inherits ICloneable, IDisposable

    Property MapTo As LabelField
    Property IsTemplate As Boolean
    ReadOnly Property Type As EntryType
    Property Rotation As Short
    Property Description As String
    Property Font As Font
    Property InitialZIndex As Integer
    Property Location As Point
    Property Size As Size
    Property Key As String
    Sub SetProperties(dst As Object)
End Interface
