''' <summary>
''' Two cases, name or id; the brackets escape Name, a Visual Basic keyword.
''' </summary>
Public Enum RecipSearchInputType
    [Name]
    Id
End Enum
