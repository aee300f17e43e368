''' <summary>
''' The login values that can be given on the command line. Each field is filled by
''' CommandLineArgumentParser from the argument of the same name, e.g. -Host=localhost.
''' </summary>
Public Class CommandLineArgs
    Public UserName As String
    Public Password As String
    Public Host As String
    ''' <summary>0 when not given or not a number; Main then keeps the saved port.</summary>
    Public Port As Integer
    ''' <summary>http, https or tcp.</summary>
    Public Protocol As String
    ''' <summary>0 when not given; Main then uses profile 1.</summary>
    Public ProfileID As Integer
End Class
