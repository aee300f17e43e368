Option Explicit On
Option Strict On

Imports System.IO
Imports System.Text
Imports Microsoft.Practices.EnterpriseLibrary.ExceptionHandling
Imports System.Windows.Forms

Public Module LoggingHandler
    ''' <summary>
    ''' The name of the exception handling policy used by the
    ''' HandleException method for normal errors.
    ''' NOTE: Only internal to this module
    ''' </summary>
    Private Const POLICY_ERROR As String = "ZenneRix Desktop Client Error Policy"

    ''' <summary>
    ''' Logging, wrapping or rethrowing is decided by the configured policy named in POLICY_ERROR.
    ''' The policy must exist in the configuration.
    ''' </summary>
    Public Sub HandleError(ByVal ex As Exception)

        '## NOTE - Do *NOT* add any logging code here!!!
        '## Instead, configure your logging settings in the 
        '## *.exe.config file or via the EntLib configuration

        ExceptionPolicy.HandleException(ex, POLICY_ERROR)

    End Sub

    Public Sub DisplayAndHandleError(ByVal ex As Exception, ByVal msg As String)
        DisplayAndHandleError(ex, msg, Nothing)
    End Sub

    Public Sub DisplayAndHandleError(ByVal ex As Exception, ByVal msg As String, ByVal caption As String)
        DisplayAndHandleError(ex, Nothing, msg, caption)
    End Sub

    ''' <summary>
    ''' The error is passed to the policy before the message box blocks, so it is recorded even if
    ''' the box is never closed. owner may be Nothing.
    ''' </summary>
    Public Sub DisplayAndHandleError(ByVal ex As Exception, ByVal owner As IWin32Window, ByVal msg As String, ByVal caption As String)

        HandleError(ex)

        If String.IsNullOrEmpty(caption) Then
            caption = "ZenneRix Desktop Client Error"
        End If

        MessageBoxHelper.ShowErrorMessage(owner, msg, ex)

    End Sub

    ''' <summary>
    ''' Load the ErrorDetails with the details of the specified exception.
    ''' </summary>
    Public Function GetExceptionDetails(ByVal ex As Exception) As String
        Dim result As New StringBuilder()
        GetExceptionDetails(ex, result)
        Return result.ToString()
    End Function

    ''' <summary>
    ''' Load the ErrorDetails with the details of the specified exception.
    ''' </summary>
    Public Sub GetExceptionDetails(ByVal ex As Exception, ByVal errorDetails As StringBuilder)
        ' Appends to errorDetails rather than replacing it, so repeated calls add up in the same
        ' builder.
        Dim sw As New StringWriter()
        Dim fmt As New Microsoft.Practices.EnterpriseLibrary.ExceptionHandling.TextExceptionFormatter(sw, ex)
        fmt.Format()
        errorDetails.Append(sw.ToString())
        sw.Close()
    End Sub

End Module
