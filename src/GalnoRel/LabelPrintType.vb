''' <summary>
''' Local print type for the 'Sort'/'Receive'/'Recipient' label type only.
''' </summary>
Public Enum LabelPrintType
    ' Sort and receive labels
    Sort = 0
    ''' <summary>
    ''' Values are set explicitly, so reordering members keeps each number unchanged.
    ''' </summary>
    Receive = 1
    ' Recipient label
    Recipient = 2
End Enum
