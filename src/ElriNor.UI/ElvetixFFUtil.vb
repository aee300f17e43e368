Imports System.IO

Friend Module ElvetixFFUtil
	''Annex to the ffutil dll
	Public Function ConvertDataSetToDelimitedFile( ByVal ds as DataSet, ByVal token as Char, ByRef stm as Stream ) as Boolean
		Return ConvertDataSetToDelimitedFile( ds, token, false, stm )
	End Function

	Public Function ConvertDataSetToDelimitedFile( ByVal ds as DataSet, ByVal token as Char, ByVal keepHeaders as Boolean, ByRef stm as Stream ) as Boolean
		'open a file for writing
		Dim sw as StreamWriter = New StreamWriter( stm )
		'first write the columns if desired
		If( keepHeaders ) then
			Dim count as Integer = 0
			
			Dim col as DataColumn
			For Each col In ds.Tables( 0 ).Columns
				sw.Write( col.ColumnName )
				If( count <> ( ds.Tables(0).Columns.Count-1 ) ) Then
					sw.Write( token )
				End If
				count += 1
			Next
			sw.Write( vbcrlf ) 'write a carriage return after the last entry in the header
		End If
		'then write the rows
		Dim row as DataRow
		For Each row In ds.Tables( 0 ).Rows
			Dim count as Integer = 0
			Dim item as Object
			For Each item In row.ItemArray()
				Dim temp As String = Convert.ToString(item)
				If( temp.IndexOf( token ) >= 0 ) Then
					' Quoting is applied only when the value contains the delimiter, matching the
					' reader's quote check.
					sw.Write( """" + temp + """" )
				Else 
					sw.Write( temp )
				End If
				If( count <> ( row.ItemArray.Length -1 ) ) Then
					sw.Write( token )
				End If
				count += 1
			Next
			sw.Write( vbcrlf ) 'write a carriage return after the last entry in the row
			count = 0
		Next
		'close and flush the stream writer
		sw.Flush()
		' Closing the writer also closes the caller's stream, so the stream cannot be read or
		' reused after this returns.
		sw.Close()
		'close the output stream
		stm.Close()
		Return True
	End Function

	''delimited file to dataset function, pass in our own datasets to avoid versioning issues.
	''throws: exception when it can't read the file is handled in caller
	Public Function ConvertDelimitedFileToDataSet( ByVal stm as Stream, ByVal token as Char ) as DataSet
		Return ConvertDelimitedFileToDataSet(stm, token, false )
	End Function
	Public Function ConvertDelimitedFileToDataSet(ByVal stm as Stream, ByVal token as Char, ByVal firstLineHeaders as Boolean) as DataSet
		Dim dsRet as DataSet = New DataSet()
		''open the stream with a reader
		Dim sr as StreamReader = New StreamReader( stm )
		''read each line of the file, it's expected that every line will be the same number of fields
		Dim columnCount as Integer = 0
		Dim line as String = sr.ReadLine()
		''First find the header values for the datatable
		Dim values as ArrayList = New ArrayList()
		' A quoted value runs to the next quote, delimiters included. A trailing delimiter adds no
		' column, e.g. "a,b," gives 2 columns.
		While( line.Length > 0 )
			If( line.IndexOf( """"c ) = 0 ) Then
				line = line.Remove(0,1)
				values.Add( line.Substring( 0, line.IndexOf( """"c ) ) )
				line = line.Remove( 0, line.IndexOf( """"c ) + 1 )
				If( line.IndexOf( token ) = 0 ) Then
					line = line.Remove( 0, 1 )
				End If
				Continue While
			End If
			''Parse the first entry and add it to the datatable
			values.Add( line.Substring( 0, If( line.IndexOf( token ) >= 0, line.IndexOf( token ), line.Length() ) ) )
			''remove the first entry from the line
			line = line.Remove( 0, If( line.IndexOf( token ) >= 0, line.IndexOf( token ) + 1, line.Length() ) )
		End While
		''Now define the datatable that we will fill with values
		dsRet.Tables.Add("NewTable")
		If( firstLineHeaders ) Then
			Dim val as String
			For Each val In values 
				dsRet.Tables(0).Columns.Add( val )
			Next
		Else
			''throw out the header line and add default headers
			For i as Integer = 1 To values.Count
				' Generated names are Header1 to HeaderN, e.g. 3 fields give Header1, Header2,
				' Header3.
				dsRet.Tables(0).Columns.Add("Header" & CStr(i))
			Next
			Dim row as DataRow = dsRet.Tables(0).NewRow()
			For i as Integer = 0 To values.Count-1
				row(i) = values(i)
			Next
			dsRet.Tables(0).Rows.Add( row )

		End If
			
		''determine the number of columns for future checks
		columnCount = values.Count
		' When firstLineHeaders is False, the first line has already been stored as a data row, so
		' no data is lost.
		line = sr.ReadLine()
		''iterate through the file, adding rows to the data table
		While( line IsNot Nothing AndAlso line.Length > 0 )
			''while still some data in the stream
			Dim row as DataRow = dsRet.Tables(0).NewRow()
			' Every row is read as exactly the first line's field count. Extra fields are dropped,
			' and missing fields become empty strings.
			For i as Integer = 0 To columnCount - 1
				''test if the first char is a quote (")
				If( line.IndexOf( """"c ) = 0 ) Then
					''parse out the inner quote group
					line = line.Remove(0,1)
					''parse the value out to the next quote
					row(i) = line.Substring( 0, line.IndexOf( """"c ) )
					''remove the first item
					line = line.Remove( 0, line.IndexOf( """"c ) + 1 )
					''remove the delimiter that follows the quoted item
					If( line.IndexOf( token ) = 0 ) Then
						line = line.Remove( 0, 1 )
					End If
				Else
					''parse the value out to the next delimiter
					row(i) = line.Substring( 0, If( line.IndexOf( token ) >= 0, line.IndexOf( token ), line.Length() ) )
					''Remove the first item
					line = line.Remove( 0, If( line.IndexOf( token ) >= 0, line.IndexOf( token) + 1, line.Length() ) )
				End If
			Next
			dsRet.Tables(0).Rows.Add( row )
			line = sr.ReadLine()
		End While
		Return dsRet
	End Function

End Module
