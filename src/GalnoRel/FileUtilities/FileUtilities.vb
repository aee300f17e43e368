' Fetches a label record by ID and rebuilds it as an IntraLabel. The one-argument overload
' discards the record that the ByRef overload also hands back.
Imports Elvetix.Labels
Imports ElriNor.Core
Imports Elvetix.Contracts.Data.Labels

Namespace FileUtilities
Public Class FileUtilities
    Public Shared Function LoadFromDatabase(labelID As Integer) As IntraLabel
        Dim rec As LabelRecord = Nothing
        Return LoadFromDatabase(labelID, rec)
    End Function

    Public Shared Function LoadFromDatabase(labelID As Integer, ByRef rec As LabelRecord) As IntraLabel
        Try
            Dim record As LabelRecord = ZenneRixData.GetLabel(labelID)

            ' When no record exists, rec is left holding whatever value the caller passed in.
            If record Is Nothing Then Return Nothing
            rec = record
            Return IntraLabelBuilder.LoadLabel(record.Data).Label
        Catch ex As Exception
            ' Any failure, including in the label builder, is shown to the user and then yields
            ' Nothing, the same result as a missing label.
            LoggingHandler.DisplayAndHandleError(ex, "There has been an error while trying to load the label from the server.")
            Return Nothing
        End Try
    End Function
End Class
End Namespace
