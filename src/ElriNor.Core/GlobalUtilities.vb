' Shared helpers that split and join delimited strings and copy an Infragistics grid row into a
' DataRow of a new one-row DataTable.
Option Explicit On 
Option Strict On

Imports System
Imports System.Collections.Generic
Imports System.Data

Public Class GlobalUtilities

    ''' <summary>
    ''' Splits at every token: with ',' the text "a,,b" gives "a", "", "b", while "a," gives only
    ''' "a" because the loop stops once the text is empty, and "" gives an empty list.
    ''' </summary>
    Public Shared Function ParseDelimiters(ByVal toParse As String, ByVal token As Char) As List(Of String)
        Dim tokenIndex As Integer
        Dim retArray As New List(Of String)

        Do While toParse.Length > 0
            tokenIndex = toParse.IndexOf(token)
            If (tokenIndex >= 0) Then
                retArray.Add(toParse.Substring(0, tokenIndex))
                toParse = toParse.Remove(0, tokenIndex + 1)
            Else
                retArray.Add(toParse)
                toParse = toParse.Remove(0, toParse.Length)
            End If
        Loop

        Return retArray

    End Function

    ''' <summary>
    ''' Joins the items with the token between them and none after the last; ["a","b"] gives "a,b",
    ''' and an empty list gives "".
    ''' </summary>
    Public Shared Function ToDelimiters(ByVal toAdd As List(Of String), ByVal token As Char) As String
        Dim currString As String

        currString = ""

        For i As Integer = 0 To toAdd.Count - 1
            currString = currString + toAdd(i)
            If i <> toAdd.Count - 1 Then
                currString = currString + token
            End If
        Next

        Return currString

    End Function

    ''' <summary>
    ''' Builds a new table with one column per band column, named by its header caption, so captions
    ''' must be distinct; these columns are String-typed, so cell values are stored as text.
    ''' </summary>
    Public Shared Function ConvertToDataRow(ByVal oldrow As Infragistics.Win.UltraWinGrid.UltraGridRow) As DataRow
        Dim colNum As Integer = oldrow.Band.Columns.Count
        Dim tb As System.Data.DataTable = New System.Data.DataTable
        Dim newRow As System.Data.DataRow

        For i As Integer = 0 To colNum - 1
            tb.Columns.Add(oldrow.Band.Columns.Item(i).Header.Caption)
        Next

        newRow = tb.NewRow

        For i As Integer = 0 To colNum - 1
            newRow.Item(i) = oldrow.GetCellValue(oldrow.Band.Columns.Item(i))
        Next

        tb.Rows.Add(newRow)

        Return newRow
    End Function
End Class
