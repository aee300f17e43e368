Imports System.Reflection

''' <summary>
''' Fills the public fields of an object from arguments written as -Name=value, /Name:value or
''' --Name value (names as the fields, any case), e.g. -UserName=admin -Port=8443.
''' </summary>
Public NotInheritable Class CommandLineArgumentParser

    Private Sub New()
    End Sub

    ''' <summary>
    ''' An argument that names no field, or whose value does not convert to the field's type (a
    ''' port that is no number), is reported on the console and leaves the field as it was.
    ''' </summary>
    Public Shared Sub ParseArguments(ByVal args() As String, ByVal target As Object)
        Dim i As Integer = 0
        While i < args.Length
            Dim arg As String = args(i)
            i += 1
            Dim name As String = arg.TrimStart("-"c, "/"c)
            If name.Length = arg.Length OrElse name.Length = 0 Then
                Console.WriteLine("'" + arg + "' is not an option; options are written as -Name=value.")
                Continue While
            End If

            Dim value As String = Nothing
            Dim sep As Integer = name.IndexOfAny(New Char() {"="c, ":"c})
            If sep >= 0 Then
                value = name.Substring(sep + 1)
                name = name.Substring(0, sep)
            ElseIf i < args.Length Then
                value = args(i)
                i += 1
            End If

            Dim field As FieldInfo = target.GetType().GetField(name, BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase)
            If field Is Nothing OrElse value Is Nothing Then
                Console.WriteLine("'" + arg + "' is not a valid option.")
                Continue While
            End If

            Try
                field.SetValue(target, Convert.ChangeType(value, field.FieldType, Globalization.CultureInfo.InvariantCulture))
            Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is OverflowException
                Console.WriteLine("'" + value + "' is an invalid value for " + field.Name + ".")
            End Try
        End While
    End Sub

End Class
