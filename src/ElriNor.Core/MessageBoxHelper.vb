' Builds and shows the application's dialogs from one shared module. Generic, search and
' delete-confirmation boxes go through the UltraMessageBoxManager held in Manager, so it must be
' assigned before any of those calls. Errors use a themed ErrorMessageDialog, and attachment
' failures use the plain WinForms MessageBox. The delete confirmations turn the button the user
' clicks into a Boolean that is True only for Yes.
Imports System.IO
Imports Elvetix.Contracts
Imports Elvetix.Desktop.WebClient
Imports Elvetix.Core
Imports Elvetix.Core.Win.UI

Public Module MessageBoxHelper

    ''' <summary>
    ''' Shared by every caller of the module; ShowMessageBox, ShowDeleteMessage and
    ''' ShowAssetDeleteMessage dereference it without a null check, so a NullReferenceException
    ''' follows if it is still Nothing.
    ''' </summary>
    Private _Manager As Infragistics.Win.UltraMessageBox.UltraMessageBoxManager
    Public Property Manager As Infragistics.Win.UltraMessageBox.UltraMessageBoxManager
        Get
            Return _Manager
        End Get
        Set(ByVal value As Infragistics.Win.UltraMessageBox.UltraMessageBoxManager)
            _Manager = value
        End Set
    End Property

#Region " Show MessageBox "

    ''' <summary>
    ''' Returns whichever button the user pressed, as reported by the manager.
    ''' </summary>
    Public Function ShowMessageBox(owner As Control, ByVal text As String, ByVal caption As String, ByVal buttons As MessageBoxButtons, ByVal contentImage As Image) As DialogResult
        Dim result As DialogResult
        Using info As New Infragistics.Win.UltraMessageBox.UltraMessageBoxInfo()
            info.Owner = owner
            info.Text = text
            info.Caption = caption
            info.ContentAreaAppearance.Image = contentImage
            info.Buttons = buttons
            ' The result is read inside the Using block because info is disposed at End Using,
            ' after the modal dialog has closed.
            result = Manager.ShowMessageBox(info)
        End Using
        Return result
    End Function

#End Region

#Region " Show Error Message "

    Public Sub ShowErrorMessage(owner As IWin32Window, text As String, Optional ex As Exception = Nothing)

        Using dialog As New Elvetix.Core.Win.UI.Controls.ErrorMessageDialog()
            dialog.StartPosition = FormStartPosition.CenterParent
            ' The theme is applied before the text, message and error details are filled in.
            Elvetix.Core.Win.UI.ZenneRixUiHelper.ApplyControlTheme(dialog)

            dialog.Text = "ElriNor Error"
            dialog.Caption = "ElriNor Error"
            dialog.Message = text

            dialog.Error = ex
            ' Any exception thrown while building the detail text is swallowed, so the dialog
            ' still opens with the message but without details.
            Try
                dialog.DetailedErrorMessage = LoggingHandler.GetExceptionDetails(ex)
            Catch ex2 As Exception

            End Try

            dialog.ShowDialog(owner)
        End Using


    End Sub

#End Region

#Region " Show Delete Message "

    ''' <summary>
    ''' The singular name is used for any count of 1 or less, including 0, and the plural only above
    ''' 1. For example, 3 with "Order"/"Orders" shows "If you continue 3 Orders will be deleted.",
    ''' while 1 shows "If you continue the selected Order will be deleted.".
    ''' </summary>
    Public Function ShowDeleteMessage(owner As Control, numberOfRecordsToDelete As Integer, objectNameToBeDeletedSingular As String, objectNameToBeDeletedPlural As String) As Boolean

        Dim info = New Infragistics.Win.UltraMessageBox.UltraMessageBoxInfo()
        info.Owner = owner
        Dim objectName As String = objectNameToBeDeletedSingular
        If numberOfRecordsToDelete > 1 Then
            objectName = objectNameToBeDeletedPlural
        End If

        info.Caption = String.Format("Delete {0}", objectName)
        info.Header = String.Format("Delete {0}?", objectName)
        info.TextFormatted = String.Format("<p>If you continue {0} {1} will be deleted.</p><p>Do you want to continue?</p>", If(numberOfRecordsToDelete > 1, numberOfRecordsToDelete.ToString(), "the selected"), objectName)
        info.ContentAreaAppearance.Image = SharedResourceHelper.Delete_Large
        ' In a YesNo box Button1 is Yes, so pressing Enter confirms the delete.
        info.DefaultButton = MessageBoxDefaultButton.Button1
        info.Buttons = MessageBoxButtons.YesNo
        Dim Result = MessageBoxHelper.Manager.ShowMessageBox(info)
        info.Dispose()
        Return Result = DialogResult.Yes

    End Function

    ''' <summary>
    ''' The display name comes from the profile settings, and the plural simply appends "s". With a
    ''' name of "Truck", 1 and "T9" gives "If you continue Truck 'T9' will be deleted.", and 4 gives
    ''' "4 Trucks". A count of 0 falls into the numeric branch with the singular name ("0 Truck").
    ''' </summary>
    Public Function ShowAssetDeleteMessage(owner As Control, numAssetsToDelete As Integer, Optional assetId As String = Nothing) As Boolean
        Dim assetName As String = ZenneRixData.GetProfileSettings().SpeedConsole.AssetName

        Dim info = New Infragistics.Win.UltraMessageBox.UltraMessageBoxInfo()
        info.Owner = owner
        Dim objectName As String = assetName
        If numAssetsToDelete > 1 Then
            objectName = assetName & "s"
        End If

        info.Caption = String.Format("Delete {0}?", objectName)
        info.Header = String.Format("Delete {0}?", objectName)
        Dim tempString = "<p>If you continue "
        If numAssetsToDelete = 1 Then
            If Not String.IsNullOrEmpty(assetId) Then
                tempString += assetName & " '" & assetId & "'"
            Else
                tempString += "the selected " & assetName
            End If
        Else
            tempString += numAssetsToDelete.ToString() & " " & objectName
        End If
        tempString += " will be deleted.</p><p>Do you want to continue?</p>"
        info.TextFormatted = tempString

        info.ContentAreaAppearance.Image = SharedResourceHelper.Delete_Large
        info.DefaultButton = MessageBoxDefaultButton.Button1
        info.Buttons = MessageBoxButtons.YesNo
        Dim result = MessageBoxHelper.Manager.ShowMessageBox(info)
        info.Dispose()
        Return result = DialogResult.Yes

    End Function

#End Region

#Region " Show Add/Delete File Message "
    ''' <summary>
    ''' Uses the standard WinForms MessageBox rather than Manager, shows only the file name, and
    ''' prints the limit as the raw number passed in.
    ''' </summary>
    Public Sub ShowAttachmentTooLargeMessage(ByVal filepath As String, maxFileSize As Long)
        MessageBox.Show(String.Format("Could not add attachment: '{0}' because it was too large.  Max Attachment Size: {1}", Path.GetFileName(filepath), maxFileSize), "File Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    ''' <summary>
    ''' For a FileSizeTooLargeException the file name and limit are taken from the exception and
    ''' filepath is ignored; any other exception shows the full filepath.
    ''' </summary>
    Public Sub ShowAddFileErrorMessage(ex As Exception, ByVal filepath As String)
        If TypeOf (ex) Is FileSizeTooLargeException Then
            Dim largeFileEx As FileSizeTooLargeException = CType(ex, FileSizeTooLargeException)
            ShowAttachmentTooLargeMessage(largeFileEx.Filename, largeFileEx.MaxFileSize)
        Else
            MessageBox.Show("Could not add attachment: '" & filepath & "'", "File Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub
#End Region

#Region " Invalid Saved Search Message "
    ''' <summary>
    ''' The box is shown with no owner, so it is not parented to any form.
    ''' </summary>
    Public Sub ShowInvalidSearchMessage(message As String)
        ShowMessageBox(Nothing, message, "Invalid Search", MessageBoxButtons.OK, SharedResourceHelper.Search_Invalid_Dark_32x32)
    End Sub
#End Region

End Module
