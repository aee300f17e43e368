' Edits an ID-scan settings file, idconfig.ini beside the executable, made of Key=Value lines. The
' constructor builds a two-column Name/Value table of seventeen scan fields. The Load handler
' fills that table and the delimiter, filename and photo-type controls from the file, then binds
' the table to the grid with a drop-down of enabled variable names. The OK handler rewrites the
' whole file from the controls and grid rows in the form Load parses back.
Imports Elvetix.Core.Vars
Imports System.IO
Imports ElriNor.Core
Imports Infragistics.Win

Public Class IDScanOptions

    Private v_Ds As DataSet
    ''' <summary>
    ''' Every name ends in a comma, including the last, because the constructor cuts one name per
    ''' comma; the string is consumed to empty as it is parsed.
    ''' </summary>
    Private toParse As String = "License#,SSN,FULLName,streetaddress,City," & _
    "State,zip,issuedate,expdate,birthdate,Sex,Class,??,PictureLocation," & _
    "FirstName,MiddleName,Last,"

    ''' <summary>
    ''' Holds the variable names offered in the grid's Value column.
    ''' </summary>
    Private vList As ValueList

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        Font = ElriNor.Core.GlobalLibrary.UserFont


        v_Ds = New DataSet
        v_Ds.Tables.Add("ID")
        v_Ds.Tables(0).Columns.AddRange(New DataColumn() {New DataColumn("Name"), New DataColumn("Value")})

        Dim drNew As DataRow

        ' Seventeen passes, one per name in toParse; the first pass takes "License#" and leaves
        ' "SSN,FULLName,..." for the next.
        For x As Integer = 0 To 16
            drNew = v_Ds.Tables(0).NewRow()
            drNew("Name") = toParse.Substring(0, toParse.IndexOf(","))
            toParse = toParse.Remove(0, toParse.IndexOf(",") + 1)
            v_Ds.Tables(0).Rows.Add(drNew)
        Next

        vList = New ValueList


    End Sub

    ' This is just to edit ini files

    Private Sub IDScanOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim Dir As String = IO.Path.GetDirectoryName(Application.ExecutablePath)

        If File.Exists(Dir & "\idconfig.ini") Then

            Dim fs As FileStream = New FileStream(Dir & "\idconfig.ini", FileMode.Open, FileAccess.Read)
            Dim scre As StreamReader = New StreamReader(fs)
            Try

            Dim s As String = scre.ReadLine()
            ' Reading stops at end of file or at the first blank line, so lines after a blank one
            ' are never applied.
            While Not s Is Nothing AndAlso s.Length > 0

                ' Only the text before the first "=" is the key; the value keeps everything after
                ' it, including any further "=".
                Dim tVar As String = s.Substring(0, s.IndexOf("="))
                Select Case tVar
                    Case "Delimiter"
                        s = s.Remove(0, s.IndexOf("=") + 1)
                        DelimiterTextBox.Text = s
                    Case "Filename"
                        s = s.Remove(0, s.IndexOf("=") + 1)
                        FilenameTextBox.Text = s
                    Case "PhotoType"
                        s = s.Remove(0, s.IndexOf("=") + 1)
                        IdPictureOptions.CheckedIndex = CInt(s)
                    ' Any other key is treated as a field name; the first row with that Name takes
                    ' the value, and a key that matches no row is dropped.
                    Case Else
                        Dim fieldName As String = s.Substring(0, s.IndexOf("="))
                        s = s.Remove(0, s.IndexOf("=") + 1)
                        For Each row As DataRow In v_Ds.Tables(0).Rows
                            If row("Name").Equals(fieldName) Then
                                row("Value") = s
                                Exit For
                            End If
                        Next
                End Select

                s = scre.ReadLine()
            End While

            Finally
            scre.Close()
            fs.Close()
            End Try

        Else
            ' Defaults used when no settings file exists yet.
            DelimiterTextBox.Text = ","
            FilenameTextBox.Text = "idscan.txt"
        End If

        ' Only enabled variables are offered.
        Dim VarDescrips As ElvetixVarDescriptionCollection = ZenneRixData.GetItemVars()
        For Each desc As ElvetixVarDescription In VarDescrips
            If desc.Enabled Then
                vList.ValueListItems.Add(desc.Name)
            End If
        Next


        VariableAssignmentGrid.DataSource = v_Ds

        ' Column 1 is Value; as a DropDownList it limits entries to the names in vList.
        VariableAssignmentGrid.DisplayLayout.Bands(0).Columns(1).ValueList = vList
        VariableAssignmentGrid.DisplayLayout.Bands(0).Columns(1).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList

    End Sub

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        ' this is just to edit the ini file

        Dim Dir As String = IO.Path.GetDirectoryName(Application.ExecutablePath)


        ' Deleting first ensures the file is written fresh, with no leftover text from a longer
        ' earlier file after the new lines.
        If File.Exists(Dir & "\idconfig.ini") Then
            File.Delete(Dir & "\idconfig.ini")
        End If

        Dim fs As FileStream = New FileStream(Dir & "\idconfig.ini", FileMode.OpenOrCreate, FileAccess.ReadWrite)
        Dim scwr As StreamWriter = New StreamWriter(fs)
        scwr.AutoFlush = True

        Dim s As String = "Delimiter="
        s += DelimiterTextBox.Text

        scwr.WriteLine(s)

        s = "Filename="
        s += FilenameTextBox.Text
        scwr.WriteLine(s)

        s = "PhotoType="
        s += IdPictureOptions.CheckedIndex.ToString
        scwr.WriteLine(s)

        ' Each grid row writes one Name=Value line; an unset value gives "Name=", which reads back
        ' as an empty Value.
        For Each row As UltraWinGrid.UltraGridRow In VariableAssignmentGrid.Rows
            s = row.Cells("Name").Text & "=" & row.Cells("Value").Text
            scwr.WriteLine(s)
        Next

        scwr.Close()
        fs.Close()

    End Sub

    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton.Click

    End Sub
End Class
