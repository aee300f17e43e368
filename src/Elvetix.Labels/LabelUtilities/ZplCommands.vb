' Builds ZPL field-data strings, wrapping text in ^FD…^FS and prefixing QR payloads with "QA,".
Namespace LabelUtilities
    Public Module ZplCommands

        Public Function CreateFieldCommand(text As String) As String
            Return "^FD" & text & "^FS"
        End Function

        Public Function CreateQrCodeFieldCommand(data As String) As String
            Return CreateFieldCommand("QA," & data)
        End Function

    End Module
End Namespace
