' Converts between the first table of a DataSet and delimited text on a stream, with one record
' per line. Writing quotes any field that contains the token, and reading accepts such quoted
' fields. The reader takes its column count from the first line, which holds either headers or the
' first data row.
Option Explicit On
Option Strict On

Imports System.Data
Imports System.IO

Public Class IntraFFUtil

    ''' <summary>
    ''' Writes no header line.
    ''' </summary>
    Public Shared Function ConvertDataSetToDelimitedFile(ByVal ds As DataSet, ByVal token As Char, ByRef stm As Stream) As Boolean
        Return ConvertDataSetToDelimitedFile(ds, token, False, stm)
    End Function

    Public Shared Function ConvertDataSetToDelimitedFile(ByVal ds As DataSet, ByVal token As Char, ByVal keepHeaders As Boolean, ByRef stm As Stream) As Boolean

        ' The writer and then stm are closed at the end, so the caller cannot reuse the stream;
        ' the result is True whenever no exception is raised.
        Dim s As New StreamWriter(stm)
        Dim colIndex As Integer

        'Write out the headers.
        If keepHeaders Then
            colIndex = 0

            For Each column As DataColumn In ds.Tables(0).Columns
                s.Write(column.ColumnName)
                ' Puts the token between names only, none after the last; header names are never
                ' quoted.
                If colIndex <> ds.Tables(0).Columns.Count - 1 Then
                    s.Write(token)
                End If
                colIndex += 1
            Next
            s.Write(vbCrLf)
        End If

        For Each row As DataRow In ds.Tables(0).Rows
            Dim i As Integer = 0
            ' Each value is converted to String. A DBNull value is written as an empty string.
            For Each value As Object In row.ItemArray
                Dim item As String = Convert.ToString(value)
                ' A value that holds the token is wrapped in quotes: with ',' the values "a" and
                ' "b,c" give a,"b,c".
                If item.IndexOf(token) >= 0 Then
                    s.Write(""""c & item & """")
                Else
                    s.Write(item)
                End If
                If i <> row.ItemArray.Length - 1 Then
                    s.Write(token)
                End If
                i += 1
            Next
            s.Write(vbCrLf)
            i = 0
        Next

        s.Flush()
        s.Close()
        stm.Close()

        Return True

    End Function

    Public Shared Function ConvertDelimitedFileToDataSet(ByVal stm As Stream, ByVal token As Char) As DataSet
        Return ConvertDelimitedFileToDataSet(stm, token, False)
    End Function

    ''' <summary>
    ''' Leaves the reader and the stream open. The first line must exist, and reading stops at the
    ''' end of the stream or at the first empty line.
    ''' </summary>
    Public Shared Function ConvertDelimitedFileToDataSet(ByVal stm As Stream, ByVal token As Char, ByVal firstLineHeaders As Boolean) As DataSet
        Dim ds As New DataSet
        Dim s As New StreamReader(stm)
        Dim numColumns As Integer = 0
        Dim line As String
        Dim colNames As New List(Of String)
        Dim row As DataRow

        'Read first line into colNames.
        line = s.ReadLine()
        ' Each pass takes one field off the front of line until nothing remains, so a trailing
        ' token adds no extra column: "a,b," gives two names.
        Do While line.Length > 0
            ' With token ",", "a,b" gives "a" then "b". A field that starts with a quote runs to
            ' the next quote.
            If line.IndexOf(""""c) = 0 Then
                line = line.Remove(0, 1)
                colNames.Add(line.Substring(0, line.IndexOf(""""c)))
                line = line.Remove(0, line.IndexOf(""""c) + 1)
                If line.Length > 0 AndAlso line(0) = token Then
                    line = line.Remove(0, 1)
                End If
            Else
                ' With no token left, the whole rest of the line becomes the last field and line
                ' is emptied.
                colNames.Add(line.Substring(0, CInt(IIf(line.IndexOf(token) >= 0, line.IndexOf(token), line.Length))))
                line = line.Remove(0, CInt(IIf(line.IndexOf(token) >= 0, line.IndexOf(token) + 1, line.Length)))
            End If
        Loop

        ds.Tables.Add("NewTable")

        If firstLineHeaders Then
            'Make our header row into columns.
            For Each col As String In colNames
                ds.Tables(0).Columns.Add(col)
            Next
        Else
            ' Without a header line, columns are named Header1 to HeaderN, and the first line is
            ' kept as the first data row.
            For j As Integer = 1 To colNames.Count
                ds.Tables(0).Columns.Add("Header" + j.ToString())
            Next

            row = ds.Tables(0).NewRow()

            For j As Integer = 0 To colNames.Count - 1
                row.Item(j) = colNames(j)
            Next

            ds.Tables(0).Rows.Add(row)

        End If

        ' Every later line is split into exactly this many fields.
        numColumns = colNames.Count
        'Read in lines and assign to columns.
        line = s.ReadLine()
        Do While Not line Is Nothing AndAlso line.Length > 0
            row = ds.Tables(0).NewRow()
            ' Missing fields become empty strings, because an empty line gives Substring(0, 0) and
            ' Remove(0, 0); fields past numColumns are never read and are dropped.
            For j As Integer = 0 To numColumns - 1

                If line.IndexOf(""""c) = 0 Then
                    line = line.Remove(0, 1)
                    row.Item(j) = line.Substring(0, line.IndexOf(""""c))
                    line = line.Remove(0, line.IndexOf(""""c) + 1)
                    If line.Length > 0 AndAlso line(0) = token Then
                        line = line.Remove(0, 1)
                    End If
                Else
                    row.Item(j) = line.Substring(0, CInt(IIf(line.IndexOf(token) >= 0, line.IndexOf(token), line.Length)))
                    line = line.Remove(0, CInt(IIf(line.IndexOf(token) >= 0, line.IndexOf(token) + 1, line.Length)))
                End If

            Next
            ds.Tables(0).Rows.Add(row)

            line = s.ReadLine()
        Loop

        Return ds

    End Function

End Class
