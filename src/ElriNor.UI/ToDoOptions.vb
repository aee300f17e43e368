Imports ElriNor.Core
Imports Elvetix.Core
Imports Elvetix.Core.Win.UI
Imports Intra.Resources.Core
Imports System.Drawing.Printing

Public Class ToDoOptions 

#Region "Boilerplate"

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        Font = GlobalLibrary.UserFont

        ' Add any initialization after the InitializeComponent() call.
        Me.cboPrinter.AccessibleName = "To-Do Printer"
        cboPrinter.NullTextAppearance = ZenneRixUiHelper.NullTextAppearance

        ' fill combo with system printers
        For Each sPrinter As String In PrinterSettings.InstalledPrinters
            Me.cboPrinter.ValueList.ValueListItems.Add(sPrinter)
        Next

        InitializeOptionSettings()
        InitResourceStrings()
    End Sub

    Private Sub InitResourceStrings()
        lblPrinter.Text = ResourceValuesContext.Instance.GetString("printer") & ":"
        cboPrinter.NullText = ResourceValuesContext.Instance.GetString("select_a_printer") & "...."
    End Sub

    Private Sub InitializeOptionSettings()
        Dim todoSettings As Elvetix.Core.Configuration.Settings.ClientSettings.ToDoClientSettings = ZenneRixData.GetClientSettings().ToDo
        ' Are we using an explicit setting or not?
        If String.IsNullOrEmpty(todoSettings.PrinterName) Then
            cboPrinter.Value = Nothing
        Else
            cboPrinter.Value = todoSettings.PrinterName
        End If
    End Sub

#End Region

#Region "Saving"

    Public Sub SaveConfiguration()
        ' DirectCast returns Nothing when no printer is selected, so saving clears the stored
        ' name.
        ZenneRixData.GetClientSettings().ToDo.PrinterName = DirectCast(cboPrinter.Value, String)
    End Sub

#End Region

End Class
