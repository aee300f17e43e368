''' <summary>
''' Three cases: recipient and location together, recipient alone, or location alone.
''' </summary>
Public Enum RecipLocType
    RecipientAndLocation
    Recipient
    Location
End Enum
