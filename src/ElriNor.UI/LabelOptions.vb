' Lets the user choose, for three label jobs (post-sort, post-receive and recipient), which label
' template and printer to use, and for the first two how many copies to print. The constructor
' styles the editors, pairs each detect button with its printer combo through Tag, and loads the
' stored client settings before the localized captions. Each label editor keeps the chosen label's
' id in Tag and its name in Text. Each printer combo holds "" for the default-printer entry or an
' installed printer's name. SaveConfiguration copies these back into the ClientSettings object
' from ZenneRixData.
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Drawing.Printing
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports ElriNor.Core
Imports Intra.Resources.Core
Imports Elvetix.Core.Configuration.Settings
Imports Elvetix.Core.Win.UI
Imports GalnoRel

Public Class LabelOptions

    ''' <summary>
    ''' InitializeComponent must run first because every later line uses the controls it creates;
    ''' appearance, button pairing, stored values and captions follow.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Font = GlobalLibrary.UserFont

        ' add meaningful description to assist with automated testing
        cboLabelSort.AccessibleName = "Sort Label"
        cboPrinterSort.AccessibleName = "Sort Printer"
        neCopiesSort.AccessibleName = "Sort Copies"
        cboLabelRecUpd.AccessibleName = "Receive Update Label"
        cboPrinterRecUpd.AccessibleName = "Receive Update Printer"
        neCopiesRecUpd.AccessibleName = "Receive Update Copies"
        cboLabelRecipient.AccessibleName = "Recipient Label"
        cboPrinterRecipient.AccessibleName = "Recipient Printer"

        'create the clear buttons for the texteditor
        Dim EditBtn As EditorButton
        ' The "Clear" key fetched for each of the six editors is the same key the two
        ' EditorButtonClick handlers react to, so the key names here and in the handlers must stay
        ' in step.
        EditBtn = cboPrinterSort.ButtonsRight("Clear")
        EditBtn.Appearance.Image = SharedResourceHelper.ClearEntry_10x10
        EditBtn.Appearance.ImageVAlign = VAlign.Middle
        EditBtn.Appearance.ImageHAlign = HAlign.Center
        EditBtn = cboPrinterRecUpd.ButtonsRight("Clear")
        EditBtn.Appearance.Image = SharedResourceHelper.ClearEntry_10x10
        EditBtn.Appearance.ImageVAlign = VAlign.Middle
        EditBtn.Appearance.ImageHAlign = HAlign.Center
        EditBtn = cboPrinterRecipient.ButtonsRight("Clear")
        EditBtn.Appearance.Image = SharedResourceHelper.ClearEntry_10x10
        EditBtn.Appearance.ImageVAlign = VAlign.Middle
        EditBtn.Appearance.ImageHAlign = HAlign.Center
        EditBtn = cboLabelSort.ButtonsRight("Clear")
        EditBtn.Appearance.Image = SharedResourceHelper.ClearEntry_10x10
        EditBtn.Appearance.ImageVAlign = VAlign.Middle
        EditBtn.Appearance.ImageHAlign = HAlign.Center
        EditBtn = cboLabelRecUpd.ButtonsRight("Clear")
        EditBtn.Appearance.Image = SharedResourceHelper.ClearEntry_10x10
        EditBtn.Appearance.ImageVAlign = VAlign.Middle
        EditBtn.Appearance.ImageHAlign = HAlign.Center
        EditBtn = cboLabelRecipient.ButtonsRight("Clear")
        EditBtn.Appearance.Image = SharedResourceHelper.ClearEntry_10x10
        EditBtn.Appearance.ImageVAlign = VAlign.Middle
        EditBtn.Appearance.ImageHAlign = HAlign.Center


        ' This appearance is used while an editor is empty, when it shows the bracketed NullText
        ' set in InitResourceStrings.
        cboPrinterSort.NullTextAppearance = ZenneRixUiHelper.NullTextAppearance
        cboPrinterRecUpd.NullTextAppearance = ZenneRixUiHelper.NullTextAppearance
        cboLabelSort.NullTextAppearance = ZenneRixUiHelper.NullTextAppearance
        cboLabelRecUpd.NullTextAppearance = ZenneRixUiHelper.NullTextAppearance
        cboLabelRecipient.NullTextAppearance = ZenneRixUiHelper.NullTextAppearance

        cboLabelSort.StyleSetName = "EditorControlReadonlyNormal"
        cboLabelRecUpd.StyleSetName = "EditorControlReadonlyNormal"
        cboLabelRecipient.StyleSetName = "EditorControlReadonlyNormal"

        ' rather than add another handler to the already crowded method below we just pair up the buttons and
        ' combos in the Tag property here.  the button click handler will read this property to determine
        ' which combo to update.
        DetectLabelPrinterButton.Tag = cboPrinterSort
        btnDetectReceiveLabelPrinter.Tag = cboPrinterRecUpd
        btnDetectRecipientLabelPrinter.Tag = cboPrinterRecipient

        InitializeOptionSettings()

        InitResourceStrings()
    End Sub

    ''' <summary>
    ''' The three option groups reuse the same resource keys for their labels and buttons. Each
    ''' NullText wraps its string in angle brackets, so "no_label_selected" shows as "&lt;" + text +
    ''' "&gt;".
    ''' </summary>
    Private Sub InitResourceStrings()
        TemplateLabel.Text = ResourceValuesContext.Instance.GetString("label_to_use_colon", New Object() {})
        PrinterLabel.Text = ResourceValuesContext.Instance.GetString("printer_to_use_colon", New Object() {})
        NumCopiesLabel.Text = ResourceValuesContext.Instance.GetString("number_of_copies_colon", New Object() {})
        PostSortOptions.Text = ResourceValuesContext.Instance.GetString("post_sort_options", New Object() {})
        cboPrinterSort.NullText = "<" + ResourceValuesContext.Instance.GetString("select_default_printer", New Object() {}) + ">"

        DetectLabelPrinterButton.Text = ResourceValuesContext.Instance.GetString("detect_label_printer", New Object() {})
        cboLabelSort.NullText = "<" + ResourceValuesContext.Instance.GetString("no_label_selected", New Object() {}) + ">"

        PostReceiveOptions.Text = ResourceValuesContext.Instance.GetString("post_receive_options", New Object() {})
        lblRecUpdLabelToUse.Text = ResourceValuesContext.Instance.GetString("label_to_use_colon", New Object() {})
        lblRecUpdLabelCopies.Text = ResourceValuesContext.Instance.GetString("number_of_copies_colon", New Object() {})
        cboPrinterRecUpd.NullText = "<" + ResourceValuesContext.Instance.GetString("select_default_printer", New Object() {}) + ">"
        lblRecUpdPrinterToUse.Text = ResourceValuesContext.Instance.GetString("printer_to_use_colon", New Object() {})

        btnDetectReceiveLabelPrinter.Text = ResourceValuesContext.Instance.GetString("detect_label_printer", New Object() {})
        cboLabelRecUpd.NullText = "<" + ResourceValuesContext.Instance.GetString("no_label_selected", New Object() {}) + ">"

        RecipientOptions.Text = ResourceValuesContext.Instance.GetString("recipient_label_options", New Object() {})
        lblRecipLabelsToUse.Text = ResourceValuesContext.Instance.GetString("label_to_use_colon", New Object() {})
        cboLabelRecipient.NullText = "<" + ResourceValuesContext.Instance.GetString("no_label_selected", New Object() {}) + ">"
        cboPrinterRecipient.NullText = "<" + ResourceValuesContext.Instance.GetString("select_default_printer", New Object() {}) + ">"

        btnDetectRecipientLabelPrinter.Text = ResourceValuesContext.Instance.GetString("detect_label_printer", New Object() {})
        lblRecipPrinterToUse.Text = ResourceValuesContext.Instance.GetString("printer_to_use_colon", New Object() {})
    End Sub

    ''' <summary>
    ''' Loads the stored label ids and copy counts, builds each printer list as a default entry
    ''' followed by every installed printer, then selects each stored printer only if it still names
    ''' a valid printer.
    ''' </summary>
    Private Sub InitializeOptionSettings()
        ' init the triggered labels

        Dim currentSettings As ClientSettings = ZenneRixData.GetClientSettings()

        ' LabelId is nullable. When it is set, Tag keeps the numeric id for SaveConfiguration and
        ' Text shows the label's name. When it is unset, Tag becomes 0 and Text stays empty, which
        ' SaveConfiguration reads as no label.
        If Not currentSettings.Sort.LabelId Is Nothing Then
            cboLabelSort.Tag = currentSettings.Sort.LabelId.Value
            cboLabelSort.Text = ZenneRixData.GetLabelName(currentSettings.Sort.LabelId.Value)
        Else
            cboLabelSort.Tag = 0
        End If

        If Not currentSettings.Receive.LabelId Is Nothing Then
            cboLabelRecUpd.Tag = currentSettings.Receive.LabelId.Value
            cboLabelRecUpd.Text = ZenneRixData.GetLabelName(currentSettings.Receive.LabelId.Value)
        Else
            cboLabelRecUpd.Tag = 0
        End If

        If Not currentSettings.Misc.RecipientLabelId Is Nothing Then
            cboLabelRecipient.Tag = currentSettings.Misc.RecipientLabelId.Value
            cboLabelRecipient.Text = ZenneRixData.GetLabelName(currentSettings.Misc.RecipientLabelId.Value)
        Else
            cboLabelRecipient.Tag = 0
        End If

        neCopiesSort.Value = currentSettings.Sort.NumberOfLabelCopies
        neCopiesRecUpd.Value = currentSettings.Receive.NumberOfLabelCopies

        ' initialize the printers list

        Dim displayDefaultPrinterName As String = (New PrinterSettings).PrinterName()


        ' default value is blank
        ' give the first entry the highlighted (underline) appearance
        Dim defaultItem As ValueListItem = cboPrinterSort.ValueList.ValueListItems.Add("", ResourceValuesContext.Instance.GetString("default", New Object() {}) & " (" & displayDefaultPrinterName & ")")
        defaultItem.Appearance.FontData.Underline = Infragistics.Win.DefaultableBoolean.True

        defaultItem = cboPrinterRecUpd.ValueList.ValueListItems.Add("", ResourceValuesContext.Instance.GetString("default", New Object() {}) & " (" & displayDefaultPrinterName & ")")
        defaultItem.Appearance.FontData.Underline = Infragistics.Win.DefaultableBoolean.True

        defaultItem = cboPrinterRecipient.ValueList.ValueListItems.Add("", ResourceValuesContext.Instance.GetString("default", New Object() {}) & " (" & displayDefaultPrinterName & ")")
        defaultItem.Appearance.FontData.Underline = Infragistics.Win.DefaultableBoolean.True

        ' Each printer's name serves as both its data value and its display text, so the name
        ' stored in settings, or set by the detect button, selects the matching item directly.
        For Each printerName As String In PrinterSettings.InstalledPrinters
            cboPrinterSort.ValueList.ValueListItems.Add(printerName, printerName)
            cboPrinterRecUpd.ValueList.ValueListItems.Add(printerName, printerName)
            cboPrinterRecipient.ValueList.ValueListItems.Add(printerName, printerName)
        Next

        ' One PrinterSettings is reused for all three checks. Assigning PrinterName and then
        ' reading IsValid tests whether that name is an installed printer; a stored name that
        ' fails falls back to the default entry.
        Dim labelPrinterSettings As PrinterSettings = New PrinterSettings
        labelPrinterSettings.PrinterName = currentSettings.Sort.LabelPrinter
        If labelPrinterSettings.IsValid = False Then
            cboPrinterSort.Value = ""
        Else
            cboPrinterSort.Value = currentSettings.Sort.LabelPrinter
        End If

        labelPrinterSettings.PrinterName = currentSettings.Receive.LabelPrinter
        If labelPrinterSettings.IsValid = False Then
            cboPrinterRecUpd.Value = ""
        Else
            cboPrinterRecUpd.Value = currentSettings.Receive.LabelPrinter
        End If

        labelPrinterSettings.PrinterName = currentSettings.Misc.RecipientLabelPrinter
        If labelPrinterSettings.IsValid = False Then
            cboPrinterRecipient.Value = ""
        Else
            cboPrinterRecipient.Value = currentSettings.Misc.RecipientLabelPrinter
        End If

    End Sub

    Private Sub LabelDesignerOptions_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

#Region "Saving Configuration"

    ''' <summary>
    ''' All values go only into the object returned by GetClientSettings; nothing here writes that
    ''' object anywhere else.
    ''' </summary>
    Public Sub SaveConfiguration()
        Dim currentSettings As ClientSettings = ZenneRixData.GetClientSettings()

        ' Whether a label is chosen is decided by the editor's Text, not its Tag. A blank or
        ' whitespace-only Text stores Nothing, even if Tag still holds an earlier id. Otherwise
        ' DirectCast unboxes Tag, so Tag must hold a boxed Integer.
        If cboLabelSort.Text.Trim.Length <= 0 Then
            currentSettings.Sort.LabelId = Nothing
        Else
            currentSettings.Sort.LabelId = DirectCast(cboLabelSort.Tag, Integer)
        End If
        ' The printer is the combo's Value: "" for the default entry, else the printer name.
        currentSettings.Sort.LabelPrinter = CStr(cboPrinterSort.Value)
        ' The numeric editor's Value arrives as an Object and is converted to Int32 for the
        ' settings field.
        currentSettings.Sort.NumberOfLabelCopies = Convert.ToInt32(neCopiesSort.Value)

        currentSettings.Receive.LabelPrinter = CStr(cboPrinterRecUpd.Value)
        currentSettings.Receive.NumberOfLabelCopies = Convert.ToInt32(neCopiesRecUpd.Value)

        ' The recipient job has a label and a printer but no copy count, so only its printer is
        ' saved here.
        currentSettings.Misc.RecipientLabelPrinter = CStr(cboPrinterRecipient.Value)

        If cboLabelRecUpd.Text.Trim.Length <= 0 Then
            currentSettings.Receive.LabelId = Nothing
        Else
            currentSettings.Receive.LabelId = DirectCast(cboLabelRecUpd.Tag, Integer)
        End If

        If cboLabelRecipient.Text.Trim.Length <= 0 Then
            currentSettings.Misc.RecipientLabelId = Nothing
        Else
            currentSettings.Misc.RecipientLabelId = DirectCast(cboLabelRecipient.Tag, Integer)
        End If

    End Sub
#End Region

    ''' <summary>
    ''' Shared by the three label editors. "Clear" empties the editor, so its Text becomes blank and
    ''' the next save stores no label while Tag keeps the old id. "Select" falls through to the
    ''' dialog, and any other key is ignored.
    ''' </summary>
    Private Sub LabelFileNameTextBox_EditorButtonClick(sender As Object, e As EditorButtonEventArgs) Handles cboLabelSort.EditorButtonClick, cboLabelRecipient.EditorButtonClick, cboLabelRecUpd.EditorButtonClick
        Dim textBox As Infragistics.Win.UltraWinEditors.UltraTextEditor = sender
        Select Case e.Button.Key
            Case "Clear"
                textBox.Value = Nothing
                Return
            Case "Select"

            Case Else
                Return
        End Select

        ' popup the label selection dialog

        Using labelSelector As New LabelDialog
            labelSelector.StartPosition = FormStartPosition.CenterParent
            'apply theme
            ZenneRixUiHelper.ApplyControlTheme(labelSelector)


            ' The name and id change together, and only on OK; cancelling leaves both the text and
            ' the Tag as they were.
            If labelSelector.ShowDialog() = DialogResult.OK Then
                textBox.Text = labelSelector.LabelName
                textBox.Tag = labelSelector.LabelID
            End If
        End Using

    End Sub

    ''' <summary>
    ''' Shared by the three detect buttons. Each button's Tag, set in the constructor, names the
    ''' combo it fills.
    ''' </summary>
    Private Sub DetectLabelPrinterButton_Click(sender As Object, e As EventArgs) _
            Handles DetectLabelPrinterButton.Click, btnDetectReceiveLabelPrinter.Click, btnDetectRecipientLabelPrinter.Click

        Dim printerIndex = DetectLabelPrinter()
        Dim senderControl As Windows.Forms.Control = sender

        ' A negative index means no match. A non-negative index is looked up in InstalledPrinters
        ' again, and the resulting name equals the data value of that printer's combo item.
        If printerIndex >= 0 Then
            ' look at the Tag property of the detect button to find the target combo
            ' we stashed a reference to the combo in the creation method here:
            If Not senderControl.Tag Is Nothing Then
                DirectCast(senderControl.Tag, UltraComboEditor).Value = PrinterSettings.InstalledPrinters(printerIndex)
            End If
        Else
            MessageBox.Show(ResourceValuesContext.Instance.GetString(
                            "msg_no_label_printer_detected", New Object() {}),
                            ResourceValuesContext.Instance.GetString(
                            "title_no_label_printer_found", New Object() {}),
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ' Scans the list of installed printers for a label printer
    ' If found return the index
    ' If no label printer is detected return -1,
    ' if an error occurs return 0
    Private Function DetectLabelPrinter() As Integer
        ' Walks the installed printers in order and stops at the first whose name starts with one
        ' of three fixed prefixes, ignoring case. For example, with three printers where only the
        ' third matches, index reaches 2 and is returned.
        Try
            Dim index As Integer = 0
            Dim detected As Boolean = False

            For Each printerName As String In PrinterSettings.InstalledPrinters
                If (printerName.StartsWith("Zebra", StringComparison.OrdinalIgnoreCase) OrElse
                    printerName.StartsWith("Eltron", StringComparison.OrdinalIgnoreCase) OrElse
                    printerName.StartsWith("ZDesigner", StringComparison.OrdinalIgnoreCase)) Then

                    detected = True
                    Exit For
                End If

                index += 1
            Next

            ' The loop ended without a match, so index equals the printer count and is not a
            ' usable position.
            If detected = False Then Return -1

            Return index

        Catch ex As Exception
            LoggingHandler.HandleError(ex)
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Shared by the three printer combos. Any editor button on them sets Value to String.Empty,
    ''' which selects the default-printer entry and is saved as "".
    ''' </summary>
    Private Sub PrinterNameTextBox_EditorButtonClick(sender As Object, e As EditorButtonEventArgs) _
            Handles cboPrinterSort.EditorButtonClick, cboPrinterRecUpd.EditorButtonClick, cboPrinterRecipient.EditorButtonClick

        Dim printerEditor As Infragistics.Win.UltraWinEditors.TextEditorControlBase = sender
        printerEditor.Value = String.Empty
    End Sub
End Class
