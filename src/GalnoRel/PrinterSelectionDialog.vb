Imports Intra
Imports Elvetix.Core
Imports Intra.Resources.Core
Imports Infragistics.Win
''' <summary>
''' This class provides a way to show UI for the selection of 
''' a printer to use from those installed on the system.
''' </summary>
Public Class PrinterSelectionDialog
    '''<summary>
    ''' Standard Constructor
    '''</summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        cboPrinters.AccessibleName = "Printers"
        RefreshPrintersList()
        InitResourceStrings()
    End Sub

    '''<summary>
    ''' Initializes all needed resource strings.
    '''</summary>
    Private Sub InitResourceStrings()
        btnOK.Text = ResourceValuesContext.Instance.GetString("ok")
        btnCancel.Text = ResourceValuesContext.Instance.GetString("cancel")
        lblCaption.Text = ResourceValuesContext.Instance.GetString("caption_select_printer")
        Me.Text = ResourceValuesContext.Instance.GetString("title_select_printer")
    End Sub

    '''<summary>
    ''' Refreshes list of installed printers to display.
    '''</summary>
    Public Sub RefreshPrintersList()
        ' Clearing first lets this public method be called again without duplicating entries.
        cboPrinters.ValueList.ValueListItems.Clear()

        ' Add default printer item to list first
        Dim defaultPrinterSettings As New Drawing.Printing.PrinterSettings
        ' The default entry stores Nothing as its value, so PrinterName resolves the actual
        ' default printer when read, not when the list is built.
        cboPrinters.ValueList.ValueListItems.Add(Nothing, ResourceValuesContext.Instance.GetString("default") & " (" & defaultPrinterSettings.PrinterName & ")")

        Dim printers As Drawing.Printing.PrinterSettings.StringCollection = Drawing.Printing.PrinterSettings.InstalledPrinters

        ' Populate list of printers with currently installed printer names.
        For Each printerName As String In printers
            cboPrinters.ValueList.ValueListItems.Add(printerName, printerName)
        Next

        ' Index 0 is always the default entry, which exists even when no printers are installed.
        cboPrinters.SelectedIndex = 0
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        ' Unlike Cancel, the OK button has no DialogResult set in the designer, so it is set here
        ' to close the dialog.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Public Property PrinterName As String
        Get
            Dim selectedValue As String = DirectCast(cboPrinters.Value, String)
            If (String.IsNullOrEmpty(selectedValue)) Then
                ' A Nothing or empty value means the default entry was chosen; a fresh
                ' PrinterSettings returns the current system default.
                Return (New Drawing.Printing.PrinterSettings).PrinterName
            Else
                Return selectedValue
            End If
        End Get
        Set(ByVal value As String)
            cboPrinters.Value = value
        End Set
    End Property

End Class
