' Hosts a label design surface: a form whose work panel holds text, barcode and image components
' as child controls, plus line, rectangle and ellipse shapes kept as DrawInfo entries in
' al_DrawingPoints and painted straight onto the panel. The ribbon built in InitRibbon sends every
' command through IntraDesignToolBarManager_ToolClick, which dispatches on tool key to the load,
' save, export, print, clipboard, insert and drawing routines. Components enter and leave through
' AddControl, LoadLabel and DeleteControl, which keep workPanel.Controls, the _controls list, five
' mouse handlers and pc wiring in step. GenerateIntraLabel turns that state back into an
' IntraLabel for the database, a file or a printer, while loadedLabelRec and loadedLabelLocation
' record where the current label came from so SaveLabel knows what to overwrite. Shapes are not
' controls, so ReDrawLines runs again after repaints and dialogs, and the capture and print paths
' unwire components and pause the gridlines first.
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.IO

Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinStatusBar
Imports Infragistics.Win.UltraWinToolbars

Imports Elvetix.Contracts.Data
Imports Elvetix.Contracts.Data.Labels
Imports Elvetix.Core.Win.UI
Imports Elvetix.Core.Win.UI.FontIcons
Imports Elvetix.Desktop.WebClient.Orders.Auto.WinUI
Imports Elvetix.Desktop.WebClient.Shared.Core
Imports Elvetix.Labels
Imports Elvetix.Labels.FileUtilities
Imports Intra.Resources.Core
Imports ElriNor.Core
Imports System.ComponentModel
Imports TMGDevelopment.Windows.Forms
Imports TMGDevelopment.Printing

<System.CLSCompliant(False)>
Public Class IntraDesigner

    Inherits System.Windows.Forms.Form

    Private b_isStandAlone As Boolean
    ''' <summary>
    ''' Bitmap of the 10-pixel grid, rebuilt by ResizeWorkPanel whenever the label size changes;
    ''' workPanel_Paint and the drawing preview in workPanel_MouseMove draw it only while the
    ''' gridlines toggle is checked.
    ''' </summary>
    Private _gridLinesImage As Image = Nothing
    ''' <summary>
    ''' Raised around preview capture, form printing and print-page rendering so that
    ''' workPanel_Paint leaves the grid out of the captured or printed image; each caller lowers it
    ''' again afterwards.
    ''' </summary>
    Private _bPauseDrawingGridlines As Boolean = False
    ''' <summary>
    ''' Design components on the panel, in the order they were loaded or added. GenerateIntraLabel
    ''' saves them in this order and LoadLabel depends on the same order to restore stacking, so it
    ''' must change together with workPanel.Controls.
    ''' </summary>
    Dim _controls As New List(Of Control)

    ''' <summary>
    ''' Name used in the window title and as the print document name; LoadLabel(labelData) resets it
    ''' to Untitled and LoadLabel(filepath) sets it to the file name.
    ''' </summary>
    Public fileTitleName As String = "Untitled"
    ''' <summary>
    ''' Label size in panel pixels and the single source for PageSize, the custom PaperSize and the
    ''' work panel's size.
    ''' </summary>
    Private currentPageSize As Size
    ''' <summary>
    ''' Suffix counters for the names of new labels, images and barcodes. Inserting and pasting
    ''' raise them; DeleteControl leaves them as they are.
    ''' </summary>
    Private _lblCounter As Integer
    Private _imgCounter As Integer
    Private _bcCounter As Integer
    ''' <summary>
    ''' Obtained in InitializePrintAdapterMethod; it stays Nothing if GetPrintMethod throws before
    ''' the assignment.
    ''' </summary>
    Private m_PrintMethodAdapter As IPrintMethodAdapter
    Private pc As New PickControl
    ''' <summary>
    ''' Detached clone of the last cut or copied component. Paste clones it again, so the same clip
    ''' can be pasted any number of times.
    ''' </summary>
    Private clipControl As Control
    ''' <summary>
    ''' Panel-relative point of the last right click on the empty work panel, recorded in
    ''' workPanel_MouseUp and used as the target when Paste or Insert Text come from the work panel
    ''' context menu.
    ''' </summary>
    Private lastMouseRightClick As Point = New Point(0, 0)
    Private mouseCapturePoint As Point = New Point(0, 0)

    ''' <summary>
    ''' Location the clipped component had when it was cut or copied. Paste() with no location
    ''' reuses it, so a paste from a component context menu lands on the original spot, or at 0,0 if
    ''' it no longer fits.
    ''' </summary>
    Private cutCopyPoint As Point = New Point(0, 0)
    ''' <summary>
    ''' True while a shape button is checked; the work panel mouse handlers then draw shapes instead
    ''' of showing the context menu on release.
    ''' </summary>
    Private m_GDIDrawing As Boolean = False
    Private m_GdiShapeType As EntryType = EntryType.None
    ''' <summary>
    ''' Drag start in work panel client coordinates, set on mouse down and read by both the preview
    ''' and workPanel_MouseUp.
    ''' </summary>
    Private m_GDIStart As Point
    Private m_GDIStop As Point

    ''' <summary>
    ''' Every drawn shape in drawing order. It is the only record of the shapes: ReDrawLines paints
    ''' from it, GenerateIntraLabel saves it as CustGraphics and LoadLabel refills it.
    ''' </summary>
    Private al_DrawingPoints As List(Of DrawInfo)

    '  Data used for storing the current label data in the case that the label has been either 
    '  loaded from the database or saved to the database
    Private loadedSuccessfully As Boolean = False
    ''' <summary>
    ''' Database record the label was last loaded from or saved to. Each place that sets it clears
    ''' loadedLabelLocation and each place that sets the location clears it, so at most one is set
    ''' and SaveLabel can tell which target to overwrite.
    ''' </summary>
    Private loadedLabelRec As LabelRecord = Nothing
    Private loadedLabelLocation As String = Nothing

    ''' <summary>
    ''' Lower bound for the form width set in ResizeWorkPanel; labels narrower than 608 pixels still
    ''' get a 648-pixel form.
    ''' </summary>
    Private Const MINFORMWIDTH As Integer = 648

    '  RibbonTabs to be used
    Private pastePopupTool As PopupMenuTool
    Private pasteTool As ButtonTool
    Private pasteFromImageTool As ButtonTool
    Private clipboardLabelTool As LabelTool

    Private cutTool As ButtonTool
    Private copyTool As ButtonTool
    Private deleteTool As ButtonTool

    Private insertImageTool As ButtonTool
    Private insertTextTool As ButtonTool
    Private insertBarcodeTool As ButtonTool

    Private shapeLineTool As StateButtonTool
    Private shapeSquareTool As StateButtonTool
    Private shapeCircleTool As StateButtonTool
    Private shapeSizeTool As ComboBoxTool
    Private eraseShapesTool As ButtonTool

    Private increaseFontTool As ButtonTool
    Private decreaseFontTool As ButtonTool
    Private bringToFrontTool As ButtonTool
    Private sendToBackTool As ButtonTool
    Private insertLabelTool As LabelTool
    Private zorderLabelTool As LabelTool

    Private selectControlTool As ButtonTool
    Private controlPropertiesTool As ButtonTool

    Private printTool As PopupMenuTool
    Private printPreviewTool As ButtonTool
    Private printFormTool As StateButtonTool
    Private printZplDirectTool As StateButtonTool
    Private printEplDirectTool As StateButtonTool

    Private workPanelContextMenu As PopupMenuTool
    Private textComponentContextMenu As PopupMenuTool
    Private imageComponentContextMenu As PopupMenuTool
    Private barcodeComponentContextMenu As PopupMenuTool

    Private newLabelTool As ButtonTool
    Private openLabelTool As PopupMenuTool
    Private openFromDatabaseTool As ButtonTool
    Private importLabelTool As ButtonTool
    Private saveLabelTool As ButtonTool
    Private saveAsLabelTool As PopupMenuTool
    Private saveAsToDatabaseTool As ButtonTool
    Private exportLabelTool As ButtonTool
    Private resizeLabelTool As ButtonTool
    Private exitAppTool As ButtonTool

    Private gridLinesToggleTool As StateButtonTool
    Private preferencesTool As ButtonTool

    'status bar panels
    Private cursorPosStatusPanel As UltraStatusPanel
    Private textStatusPanel As UltraStatusPanel
    Private paperSizeStatusPanel As UltraStatusPanel

    ''' <summary>
    ''' Backing field for LabelPrintMethod. Changing it does not move the print menu check marks;
    ''' UpdatePrintMethodUi does that when the Print dropdown opens.
    ''' </summary>
    Private _printMethod As Elvetix.Labels.LabelPrintMethod

    ''' <summary>
    ''' Backs SavedLabel; set to True once ZenneRixData.UpdateLabel returns without throwing,
    ''' whatever id it returned.
    ''' </summary>
    Private _bSavedLabel As Boolean = False
    ''' <summary>
    ''' Re-entrancy guard for IntraDesignToolBarManager_ToolClick: a ToolClick raised while another
    ''' one is being handled is ignored.
    ''' </summary>
    Private _bIgnoreToolClick As Boolean = False

    '  Constructor used when the class has been instantiated inside BRIVOBEX Intra
    Public Sub New()
        MyBase.New()

        Icon = SharedResourceHelper.Icons.ZenneRixLabelDesigner
        ' KeyPreview lets the form's OnKeyUp see the Delete key even while a child component has
        ' focus.
        KeyPreview = True
        b_isStandAlone = False

        'This call is required by the Win Form Designer.
        InitializeComponent()

        ' The result is exposed through Successful; a failure has already been shown to the user
        ' by InitializeLabelDesignerVariables.
        loadedSuccessfully = InitializeLabelDesignerVariables()

        '  Add any initialization after the InitComponent() call

        InitRibbon()
        ' InitRibbon has to run before anything reads the tool fields, such as shapeSizeTool
        ' behind ShapeWidth and gridLinesToggleTool in workPanel_Paint; InitStatusBar creates the
        ' paper size panel that ResizeWorkPanel writes on Load.
        InitStatusBar()

        IntraDesignToolBarManager.Ribbon.FileMenuButtonCaption = "FILE"
        Text = "GalnoRel - Untitled"

        Dim defaultWidth As Integer
        Dim defaultHeight As Integer
        defaultWidth = ZenneRixData.GetClientSettings().Designer.DefaultLabelWidth
        defaultHeight = ZenneRixData.GetClientSettings().Designer.DefaultLabelHeight

        ' The fallback applies only when both settings are zero or negative: 0 and 200 stay as 0 x
        ' 200, while 0 and 0 become 400 x 300.
        If defaultWidth <= 0 AndAlso defaultHeight <= 0 Then
            defaultWidth = 400
            defaultHeight = 300
        End If

        'save the initial size generated or loaded from the settings
        currentPageSize = New Size(defaultWidth, defaultHeight)

        ' Only the field is set here; the check marks are brought in line by UpdatePrintMethodUi
        ' when the Print dropdown opens.
        LabelPrintMethod = Elvetix.Labels.LabelPrintMethod.Form
        InitResourceStrings()
    End Sub

    Private Sub InitResourceStrings()
        With IntraDesignToolBarManager.Ribbon.Tabs
            ' The "Home" tab is looked up by key here and in InitRibbon, so renaming it means
            ' changing both places.
            .Item("Home").Caption = ResourceValuesContext.Instance.GetString("home")
        End With
    End Sub

    ' On Form Load - Resize the work panel to allow for scrolling in both up-down & left-right
    Private Sub IntraDesigner_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Sizes the panel and the form to currentPageSize, builds the grid image and fills the
        ' paper size panel, so the first display matches the default or configured label size.
        ResizeWorkPanel()
    End Sub

    ''' <summary>
    ''' Each tool is created once, registered with the manager in a single AddRange, and then placed
    ''' by key in popups, ribbon groups, the quick access toolbar, the application menu and the
    ''' context menus. One tool may appear in several places; ToolClick sees the same key from each,
    ''' and e.Tool.Owner tells the places apart where that matters.
    ''' </summary>
    Private Sub InitRibbon()
        With IntraDesignToolBarManager.Ribbon.Tabs("Home")

            pastePopupTool = New PopupMenuTool("PastePopup")
            pastePopupTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("paste")
            pastePopupTool.SharedProps.AppearancesLarge.Appearance.Image = SharedResourceHelper.Paste_32x32
            pastePopupTool.SharedProps.AppearancesSmall.Appearance.Image = SharedResourceHelper.Paste_Small
            ' Segmented turns the large Paste button into a split button: its face raises a click
            ' with the popup's own key, which ToolClick handles like Paste, and its arrow opens
            ' Paste and Paste From.
            pastePopupTool.DropDownArrowStyle = DropDownArrowStyle.Segmented

            ' Paste Tool
            pasteTool = New ButtonTool("Paste")
            pasteTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("paste")
            pasteTool.SharedProps.AppearancesSmall.Appearance.Image = SharedResourceHelper.Paste_Small
            ' Ctrl+V, Ctrl+X and Ctrl+C are registered as toolbar shortcuts, so they run the same
            ' ToolClick branches as the buttons.
            pasteTool.SharedProps.Shortcut = Shortcut.CtrlV

            pasteFromImageTool = New ButtonTool("PasteFromImage")
            pasteFromImageTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("paste_from")
            pasteFromImageTool.SharedProps.AppearancesSmall.Appearance.Image = SharedResourceHelper.ImportImage_Small


            ' Cut Tool
            cutTool = New ButtonTool("Cut")
            cutTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("cut")
            cutTool.SharedProps.AppearancesSmall.Appearance.Image = SharedResourceHelper.Cut_Small
            cutTool.SharedProps.Shortcut = Shortcut.CtrlX

            'copy tool
            copyTool = New ButtonTool("Copy")
            copyTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("copy")
            copyTool.SharedProps.AppearancesSmall.Appearance.Image = SharedResourceHelper.Copy_Small
            copyTool.SharedProps.Shortcut = Shortcut.CtrlC

            deleteTool = New ButtonTool("Delete")
            deleteTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("delete")
            ' The delete icon is rendered from a font glyph at 16 x 16 in the theme's delete
            ' colour instead of coming from the shared image resources.
            deleteTool.SharedProps.AppearancesSmall.Appearance.Image = IconFontHelper.CreateImage2("{fal-times}", 16, 16, ThemeIcons.DeleteItemColor, Color.Transparent)

            printTool = New PopupMenuTool("Print")
            printTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("print")
            printTool.SharedProps.AppearancesSmall.Appearance.Image = SharedResourceHelper.LabelPrinter_Dark_Small
            printTool.SharedProps.AppearancesLarge.Appearance.Image = SharedResourceHelper.LabelPrinter_Dark_Large
            printTool.DropDownArrowStyle = DropDownArrowStyle.Segmented

            printPreviewTool = New ButtonTool("PrintPreview")
            printPreviewTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("print_preview")
            printPreviewTool.SharedProps.AppearancesSmall.Appearance.Image = SharedResourceHelper.PrintPreview_Large

            ' The False passed to OptionSets.Add is its allow-all-up flag, so the set keeps one
            ' print method checked; the returned key is used to fetch the OptionSet object itself.
            Dim printMethodOptions = IntraDesignToolBarManager.OptionSets(
                    IntraDesignToolBarManager.OptionSets.Add(False, "PrintMethodOptions"))

            printFormTool = New StateButtonTool("PrintMethod.Form")
            printFormTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("form")
            ' Each print method button carries its LabelPrintMethod in Tag. The Case Else branch
            ' of ToolClick reads it back for checked tools whose key starts with "PrintMethod.",
            ' so a new method needs both a Tag and that key prefix.
            printFormTool.SharedProps.Tag = Elvetix.Labels.LabelPrintMethod.Form
            printFormTool.OptionSet = printMethodOptions

            printZplDirectTool = New StateButtonTool("PrintMethod.ZplDirect")
            printZplDirectTool.SharedProps.Caption = "ZPL Direct"
            printZplDirectTool.SharedProps.Tag = Elvetix.Labels.LabelPrintMethod.ZplDirect
            printZplDirectTool.OptionSet = printMethodOptions

            printEplDirectTool = New StateButtonTool("PrintMethod.EplDirect")
            printEplDirectTool.SharedProps.Caption = "EPL Direct"
            printEplDirectTool.SharedProps.Tag = Elvetix.Labels.LabelPrintMethod.EplDirect
            printEplDirectTool.OptionSet = printMethodOptions

            '  Insert Image Tool
            insertImageTool = New ButtonTool("InsertImage")
            insertImageTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("image")
            insertImageTool.SharedProps.AppearancesSmall.Appearance.Image = SharedResourceHelper.GenericPicture_Small
            insertImageTool.SharedProps.AppearancesLarge.Appearance.Image = SharedResourceHelper.GenericPicture_32x32

            '  Insert Barcode Tool
            insertBarcodeTool = New ButtonTool("InsertBarcode")
            insertBarcodeTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("barcode")
            insertBarcodeTool.SharedProps.AppearancesSmall.Appearance.Image = SharedResourceHelper.Barcode2_Small
            insertBarcodeTool.SharedProps.AppearancesLarge.Appearance.Image = SharedResourceHelper.Barcode2_Large

            '  Insert Text Tool
            insertTextTool = New ButtonTool("InsertText")
            insertTextTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("label")
            insertTextTool.SharedProps.AppearancesSmall.Appearance.Image = SharedResourceHelper.LabelTextComponent_Small
            insertTextTool.SharedProps.AppearancesLarge.Appearance.Image = SharedResourceHelper.LabelTextComponent_Large

            ' True here allows every shape button to be unchecked, which is how drawing mode ends:
            ' clicking the checked shape clears it and ToolClick sets m_GDIDrawing to False.
            Dim shapeOptionSet = IntraDesignToolBarManager.OptionSets(
                    IntraDesignToolBarManager.OptionSets.Add(True, "ShapeOptions"))

            shapeLineTool = New StateButtonTool("LineShape")
            shapeLineTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("line")
            shapeLineTool.OptionSet = shapeOptionSet
            shapeLineTool.SharedProps.AppearancesSmall.Appearance.Image = ZenneRixUiHelper.SelectImage(
                SharedResourceHelper.ShapeLineTool_Dark_Small,
                SharedResourceHelper.ShapeLineTool_Dark_HighContrast_Small
            )

            shapeSquareTool = New StateButtonTool("SquareShape")
            shapeSquareTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("rectangle")
            shapeSquareTool.OptionSet = shapeOptionSet
            shapeSquareTool.SharedProps.AppearancesSmall.Appearance.Image = ZenneRixUiHelper.SelectImage(
                SharedResourceHelper.ShapeSquareTool_Dark_Small,
                SharedResourceHelper.ShapeSquareTool_Dark_HighContrast_Small
            )

            shapeCircleTool = New StateButtonTool("CircleShape")
            shapeCircleTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("circle")
            shapeCircleTool.OptionSet = shapeOptionSet
            shapeCircleTool.SharedProps.AppearancesSmall.Appearance.Image = ZenneRixUiHelper.SelectImage(
                SharedResourceHelper.ShapeCircleTool_Dark_Small,
                SharedResourceHelper.ShapeCircleTool_Dark_HighContrast_Small
            )

            shapeSizeTool = New ComboBoxTool("ShapeSize")
            shapeSizeTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("size") & ":"
            shapeSizeTool.DropDownStyle = CType(1, Infragistics.Win.DropDownStyle)
            shapeSizeTool.SharedProps.Width = 110
            shapeSizeTool.SharedProps.AppearancesSmall.Appearance.Image = ZenneRixUiHelper.SelectImage(
                SharedResourceHelper.ShapeSize_Dark_Small,
                SharedResourceHelper.ShapeSize_Dark_HighContrast_Small
            )
            shapeSizeTool.SharedProps.AppearancesLarge.Appearance.Image = ZenneRixUiHelper.SelectImage(
                SharedResourceHelper.ShapeSize_Dark_Large,
                SharedResourceHelper.ShapeSize_Dark_HighContrast_Large
            )

            ' Each item's data value is the integer pen width that ShapeWidth casts back; the
            ' display text is the same number.
            shapeSizeTool.ValueList.ValueListItems.Add(1, "1").Appearance.Image = ZenneRixUiHelper.SelectImage(
                SharedResourceHelper.BrushWidth_1_Dark_16x16,
                SharedResourceHelper.BrushWidth_1_Dark_HighContrast_16x16
            )

            shapeSizeTool.ValueList.ValueListItems.Add(2, "2").Appearance.Image = ZenneRixUiHelper.SelectImage(
                SharedResourceHelper.BrushWidth_2_Dark_16x16,
                SharedResourceHelper.BrushWidth_2_Dark_HighContrast_16x16
            )

            shapeSizeTool.ValueList.ValueListItems.Add(3, "3").Appearance.Image = ZenneRixUiHelper.SelectImage(
                SharedResourceHelper.BrushWidth_3_Dark_16x16,
                SharedResourceHelper.BrushWidth_3_Dark_HighContrast_16x16
            )

            shapeSizeTool.ValueList.ValueListItems.Add(4, "4").Appearance.Image = ZenneRixUiHelper.SelectImage(
                SharedResourceHelper.BrushWidth_4_Dark_16x16,
                SharedResourceHelper.BrushWidth_4_Dark_HighContrast_16x16
            )

            shapeSizeTool.ValueList.ValueListItems.Add(5, "5").Appearance.Image = ZenneRixUiHelper.SelectImage(
                SharedResourceHelper.BrushWidth_5_Dark_16x16,
                SharedResourceHelper.BrushWidth_5_Dark_HighContrast_16x16
            )
            ' Selecting index 0 makes the starting pen width 1.
            shapeSizeTool.SelectedIndex = 0

            '  Erase all shapes tool
            eraseShapesTool = New ButtonTool("EraseAllShapes")
            eraseShapesTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("erase_all_shapes")
            eraseShapesTool.SharedProps.AppearancesSmall.Appearance.Image = SharedResourceHelper.Eraser_Small

            resizeLabelTool = New ButtonTool("ResizeLabel")
            resizeLabelTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("resize")
            resizeLabelTool.SharedProps.AppearancesSmall.Appearance.Image = SharedResourceHelper.Resize_Dark_HighContrast_16x16

            textComponentContextMenu = New PopupMenuTool("TextComponentContextMenu")

            imageComponentContextMenu = New PopupMenuTool("ImageComponentContextMenu")

            barcodeComponentContextMenu = New PopupMenuTool("BarcodeComponentContextMenu")

            workPanelContextMenu = New PopupMenuTool("WorkPanelContextMenu")

            clipboardLabelTool = New LabelTool("ClipboardLabel")
            clipboardLabelTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("clipboard")
            clipboardLabelTool.ApplyControlTheme()

            insertLabelTool = New LabelTool("InsertLabel")
            insertLabelTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("insert")
            insertLabelTool.ApplyControlTheme()

            zorderLabelTool = New LabelTool("ZOrderLabel")
            zorderLabelTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("zorder")
            zorderLabelTool.ApplyControlTheme()

            increaseFontTool = New ButtonTool("IncreaseFont")
            increaseFontTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("increase_font")

            decreaseFontTool = New ButtonTool("DecreaseFont")
            decreaseFontTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("decrease_font")

            bringToFrontTool = New ButtonTool("BringToFront")
            bringToFrontTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("bring_to_front")

            sendToBackTool = New ButtonTool("SendToBack")
            sendToBackTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("send_to_back")

            selectControlTool = New ButtonTool("Select")
            selectControlTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("select")

            controlPropertiesTool = New ButtonTool("ComponentProperties")
            controlPropertiesTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("properties") + "..."
            controlPropertiesTool.SharedProps.AppearancesSmall.Appearance.Image = SharedResourceHelper.Properties_Small

            newLabelTool = New ButtonTool("NewLabel")
            newLabelTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("new") + "..."
            newLabelTool.SharedProps.AppearancesLarge.Appearance.Image = SharedResourceHelper.GenericDocument_32x32
            newLabelTool.SharedProps.DescriptionOnMenu = "Create a new label."

            openLabelTool = New PopupMenuTool("OpenLabel")
            openLabelTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("open")
            openLabelTool.SharedProps.AppearancesSmall.Appearance.Image = SharedResourceHelper.OpenFolder_16x16
            openLabelTool.SharedProps.AppearancesLarge.Appearance.Image = SharedResourceHelper.OpenFolder_32x32
            openLabelTool.SharedProps.DescriptionOnMenu = ResourceValuesContext.Instance.GetString("caption_open_import_existing_label")
            openLabelTool.DropDownArrowStyle = DropDownArrowStyle.Segmented

            openFromDatabaseTool = New ButtonTool("OpenFromDatabase")
            openFromDatabaseTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("from_database")
            openFromDatabaseTool.SharedProps.DescriptionOnMenu = ResourceValuesContext.Instance.GetString("caption_open_existing_label_from_database")
            openFromDatabaseTool.SharedProps.AppearancesSmall.Appearance.Image = SharedResourceHelper.DatabaseDocument_32x32

            importLabelTool = New ButtonTool("ImportLabel")
            importLabelTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("import")
            importLabelTool.SharedProps.DescriptionOnMenu = ResourceValuesContext.Instance.GetString("caption_import_label_filesystem")
            importLabelTool.SharedProps.AppearancesSmall.Appearance.Image = SharedResourceHelper.Label_Import_Large

            saveLabelTool = New ButtonTool("Save")
            saveLabelTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("save") + "..."
            saveLabelTool.SharedProps.DescriptionOnMenu = ResourceValuesContext.Instance.GetString("caption_save_existing_label")
            saveLabelTool.SharedProps.AppearancesSmall.Appearance.Image = SharedResourceHelper.Save_Small
            saveLabelTool.SharedProps.AppearancesLarge.Appearance.Image = SharedResourceHelper.Save_32x32

            saveAsLabelTool = New PopupMenuTool("Save As")
            saveAsLabelTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("save_as") + "..."
            saveAsLabelTool.SharedProps.DescriptionOnMenu = ResourceValuesContext.Instance.GetString("caption_save_export_current_label")
            saveAsLabelTool.SharedProps.AppearancesLarge.Appearance.Image = SharedResourceHelper.SaveAs_32x32
            saveAsLabelTool.DropDownArrowStyle = DropDownArrowStyle.Segmented

            saveAsToDatabaseTool = New ButtonTool("SaveToDatabase")
            saveAsToDatabaseTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("to_database")
            saveAsToDatabaseTool.SharedProps.DescriptionOnMenu = ResourceValuesContext.Instance.GetString("caption_save_current_label_to_database")
            saveAsToDatabaseTool.SharedProps.AppearancesSmall.Appearance.Image = SharedResourceHelper.DatabaseDocument_32x32

            exportLabelTool = New ButtonTool("ExportLabel")
            exportLabelTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("export")
            exportLabelTool.SharedProps.DescriptionOnMenu = ResourceValuesContext.Instance.GetString("caption_export_label_to_filesystem")
            exportLabelTool.SharedProps.AppearancesSmall.Appearance.Image = SharedResourceHelper.Label_Export_Large

            exitAppTool = New ButtonTool("Exit")
            exitAppTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("exit")
            exitAppTool.SharedProps.AppearancesLarge.Appearance.Image = SharedResourceHelper.Exit_Large
            exitAppTool.SharedProps.DescriptionOnMenu = ResourceValuesContext.Instance.GetString("exit_galnorel")

            gridLinesToggleTool = New StateButtonTool("GridLinesToggle")
            gridLinesToggleTool.SharedProps.Caption = "Show Gridlines"
            gridLinesToggleTool.Checked = ZenneRixData.GetClientSettings().Designer.ShowGridlines
            gridLinesToggleTool.SharedProps.AppearancesSmall.Appearance.Image = SharedResourceHelper.GridLinesToggle_16x16

            preferencesTool = New ButtonTool("Preferences")
            preferencesTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("preferences")
            preferencesTool.SharedProps.AppearancesSmall.Appearance.Image = SharedResourceHelper.Preferences_Dark_HighContrast_Small

            ' Add tools to the toolbars manager
            IntraDesignToolBarManager.Tools.AddRange(New ToolBase() {pastePopupTool, pasteTool, pasteFromImageTool, cutTool, copyTool, deleteTool,
                clipboardLabelTool, insertImageTool, insertBarcodeTool, insertTextTool, shapeLineTool, shapeSquareTool, shapeCircleTool,
                shapeSizeTool, eraseShapesTool, textComponentContextMenu, imageComponentContextMenu, barcodeComponentContextMenu, workPanelContextMenu,
                increaseFontTool, decreaseFontTool, bringToFrontTool, sendToBackTool, selectControlTool, controlPropertiesTool,
                insertLabelTool, zorderLabelTool, newLabelTool, openLabelTool, openFromDatabaseTool, importLabelTool,
                saveLabelTool, saveAsLabelTool, saveAsToDatabaseTool, exportLabelTool, exitAppTool, printTool, printPreviewTool, printFormTool, printEplDirectTool, printZplDirectTool,
                resizeLabelTool, gridLinesToggleTool, preferencesTool
            })

            ' Popups and groups refer to tools by key, so these AddTool calls work only after the
            ' AddRange above has registered each root tool with the manager.
            pastePopupTool.Tools.AddTool(pasteTool.Key)
            pastePopupTool.Tools.AddTool(pasteFromImageTool.Key)

            openLabelTool.Tools.AddTool(openFromDatabaseTool.Key)
            openLabelTool.Tools.AddTool(importLabelTool.Key)

            saveAsLabelTool.Tools.AddTool(saveAsToDatabaseTool.Key)
            saveAsLabelTool.Tools.AddTool(exportLabelTool.Key)

            printTool.Tools.AddTool(printPreviewTool.Key)
            ' IsFirstInGroup draws a separator between Print Preview and the three mutually
            ' exclusive print method buttons.
            printTool.Tools.AddTool(printFormTool.Key).InstanceProps.IsFirstInGroup = True
            printTool.Tools.AddTool(printZplDirectTool.Key)
            printTool.Tools.AddTool(printEplDirectTool.Key)

            ' Sets the method check marks from LabelPrintMethod now that the print method buttons
            ' exist; it runs again before each Print dropdown.
            UpdatePrintMethodUi()

            ' Create RibbonGroup
            Dim clipboardGroup As New RibbonGroup("Clipboard")

            clipboardGroup.Caption = ResourceValuesContext.Instance.GetString("clipboard")
            clipboardGroup.PreferredToolSize = RibbonToolSize.Normal
            .Groups.Add(clipboardGroup)
            ' Only the paste split button is large inside an otherwise normal-sized group.
            clipboardGroup.Tools.AddTool(pastePopupTool.Key).InstanceProps.PreferredSizeOnRibbon = RibbonToolSize.Large
            clipboardGroup.Tools.AddTool(cutTool.Key)
            clipboardGroup.Tools.AddTool(copyTool.Key)
            clipboardGroup.Tools.AddTool(deleteTool.Key)

            Dim editGroup As New RibbonGroup("Edit")

            editGroup.Caption = ResourceValuesContext.Instance.GetString("edit")
            editGroup.PreferredToolSize = RibbonToolSize.Normal
            .Groups.Add(editGroup)
            editGroup.Tools.AddTool(controlPropertiesTool.Key)
            editGroup.Tools.AddTool(resizeLabelTool.Key)

            Dim insertGroup As New RibbonGroup("Insert")

            insertGroup.Caption = ResourceValuesContext.Instance.GetString("insert")
            insertGroup.PreferredToolSize = RibbonToolSize.Large
            .Groups.Add(insertGroup)
            insertGroup.Tools.AddTool(insertTextTool.Key)
            insertGroup.Tools.AddTool(insertBarcodeTool.Key)
            insertGroup.Tools.AddTool(insertImageTool.Key)

            Dim shapesGroup As New RibbonGroup("Shapes")

            shapesGroup.Caption = ResourceValuesContext.Instance.GetString("shapes")
            .Groups.Add(shapesGroup)
            ' The three shape buttons share the ButtonGroup "Shapes" so they sit together as small
            ' buttons; their exclusivity comes from shapeOptionSet, not from this grouping.
            Dim shapeLineToolBase = shapesGroup.Tools.AddTool(shapeLineTool.Key)
            shapeLineToolBase.InstanceProps.PreferredSizeOnRibbon = RibbonToolSize.Small
            shapeLineToolBase.InstanceProps.ButtonGroup = "Shapes"
            Dim shapeSquareToolBase = shapesGroup.Tools.AddTool(shapeSquareTool.Key)
            shapeSquareToolBase.InstanceProps.PreferredSizeOnRibbon = RibbonToolSize.Small
            shapeSquareToolBase.InstanceProps.ButtonGroup = "Shapes"
            Dim shapeCircleToolBase = shapesGroup.Tools.AddTool(shapeCircleTool.Key)
            shapeCircleToolBase.InstanceProps.PreferredSizeOnRibbon = RibbonToolSize.Small
            shapeCircleToolBase.InstanceProps.ButtonGroup = "Shapes"

            shapesGroup.Tools.AddTool(shapeSizeTool.Key)
            shapesGroup.Tools.AddTool(eraseShapesTool.Key)

            Dim miscGroup As New RibbonGroup("Misc")

            miscGroup.Caption = ResourceValuesContext.Instance.GetString("misc")
            .Groups.Add(miscGroup)
            miscGroup.Tools.AddTool(gridLinesToggleTool.Key)
            miscGroup.Tools.AddTool(preferencesTool.Key)

            ' Add tools to QuickAccessToolbar
            IntraDesignToolBarManager.Ribbon.QuickAccessToolbar.Tools.AddTool(saveLabelTool.Key)
            IntraDesignToolBarManager.Ribbon.QuickAccessToolbar.Tools.AddTool(openLabelTool.Key)
            IntraDesignToolBarManager.Ribbon.QuickAccessToolbar.Tools.AddTool(printTool.Key)

            ' Add tools to AplicationMenuToolbar
            IntraDesignToolBarManager.Ribbon.ApplicationMenu.ToolAreaLeft.Tools.AddTool(newLabelTool.Key)
            IntraDesignToolBarManager.Ribbon.ApplicationMenu.ToolAreaLeft.Tools.AddTool(openLabelTool.Key)
            IntraDesignToolBarManager.Ribbon.ApplicationMenu.ToolAreaLeft.Tools.AddTool(saveLabelTool.Key)
            IntraDesignToolBarManager.Ribbon.ApplicationMenu.ToolAreaLeft.Tools.AddTool(saveAsLabelTool.Key)
            IntraDesignToolBarManager.Ribbon.ApplicationMenu.ToolAreaLeft.Tools.AddTool(printTool.Key)
            ' Exit starts a new group, which separates it from the file commands in the
            ' application menu.
            IntraDesignToolBarManager.Ribbon.ApplicationMenu.ToolAreaLeft.Tools.AddTool(exitAppTool.Key).InstanceProps.IsFirstInGroup = True

            'add the menu items to the panel context menu
            workPanelContextMenu.Tools.AddTool(insertLabelTool.Key)
            ' ToolClick tells Insert Text from this menu apart from the ribbon button through
            ' e.Tool.Owner and places it at lastMouseRightClick; Insert Barcode and Insert Image
            ' do not check the owner.
            workPanelContextMenu.Tools.AddTool(insertTextTool.Key)
            workPanelContextMenu.Tools.AddTool(insertBarcodeTool.Key)
            workPanelContextMenu.Tools.AddTool(insertImageTool.Key)
            workPanelContextMenu.Tools.AddTool(clipboardLabelTool.Key)
            ' Paste from this menu uses lastMouseRightClick as its location; see the paste branch
            ' of ToolClick.
            workPanelContextMenu.Tools.AddTool(pasteTool.Key)

            'add the menu items to the text component context menu
            textComponentContextMenu.Tools.AddTool(controlPropertiesTool.Key)
            ' The component menus carry the same tool instances as the ribbon; their commands act
            ' on pc.GetSelectedControl, not on the control passed to ShowPopup.
            textComponentContextMenu.Tools.AddTool(selectControlTool.Key)
            textComponentContextMenu.Tools.AddTool(deleteTool.Key)

            ' The font size commands appear only in the text component menu; the barcode and image
            ' menus leave them out.
            textComponentContextMenu.Tools.AddTool(increaseFontTool.Key).InstanceProps.IsFirstInGroup = True
            textComponentContextMenu.Tools.AddTool(decreaseFontTool.Key)

            textComponentContextMenu.Tools.AddTool(zorderLabelTool.Key)
            textComponentContextMenu.Tools.AddTool(bringToFrontTool.Key)
            textComponentContextMenu.Tools.AddTool(sendToBackTool.Key)

            textComponentContextMenu.Tools.AddTool(clipboardLabelTool.Key)
            textComponentContextMenu.Tools.AddTool(cutTool.Key)
            textComponentContextMenu.Tools.AddTool(copyTool.Key)
            textComponentContextMenu.Tools.AddTool(pasteTool.Key)

            'add the menu items to the barcode component context menu
            barcodeComponentContextMenu.Tools.AddTool(controlPropertiesTool.Key)
            barcodeComponentContextMenu.Tools.AddTool(selectControlTool.Key)
            barcodeComponentContextMenu.Tools.AddTool(deleteTool.Key)

            barcodeComponentContextMenu.Tools.AddTool(zorderLabelTool.Key)
            barcodeComponentContextMenu.Tools.AddTool(bringToFrontTool.Key)
            barcodeComponentContextMenu.Tools.AddTool(sendToBackTool.Key)

            barcodeComponentContextMenu.Tools.AddTool(clipboardLabelTool.Key)
            barcodeComponentContextMenu.Tools.AddTool(cutTool.Key)
            barcodeComponentContextMenu.Tools.AddTool(copyTool.Key)
            barcodeComponentContextMenu.Tools.AddTool(pasteTool.Key)

            'add the menu items to the image component context menu
            imageComponentContextMenu.Tools.AddTool(controlPropertiesTool.Key)
            imageComponentContextMenu.Tools.AddTool(selectControlTool.Key)
            imageComponentContextMenu.Tools.AddTool(deleteTool.Key)

            imageComponentContextMenu.Tools.AddTool(zorderLabelTool.Key)
            imageComponentContextMenu.Tools.AddTool(bringToFrontTool.Key)
            imageComponentContextMenu.Tools.AddTool(sendToBackTool.Key)

            imageComponentContextMenu.Tools.AddTool(clipboardLabelTool.Key)
            imageComponentContextMenu.Tools.AddTool(cutTool.Key)
            imageComponentContextMenu.Tools.AddTool(copyTool.Key)
            imageComponentContextMenu.Tools.AddTool(pasteTool.Key)
        End With
    End Sub

    ''' <summary>
    ''' Checks one button per LabelPrintMethod and lets the option set uncheck the others. Any value
    ''' other than EplDirect or ZplDirect checks Form.
    ''' </summary>
    Private Sub UpdatePrintMethodUi()
        Select Case LabelPrintMethod
            Case Elvetix.Labels.LabelPrintMethod.EplDirect
                printEplDirectTool.Checked = True
            Case Elvetix.Labels.LabelPrintMethod.ZplDirect
                printZplDirectTool.Checked = True
            Case Else 'Should be LabelPrintMethod.Form
                printFormTool.Checked = True
        End Select
    End Sub

    ''' <summary>
    ''' Only the text and paper size panels are added here, text first. ControlMouseMoveEvent writes
    ''' coordinates into Panels(0) by index, so the order of these Add calls decides where the
    ''' coordinates appear.
    ''' </summary>
    Private Sub InitStatusBar()
        cursorPosStatusPanel = New UltraStatusPanel()
        cursorPosStatusPanel.SizingMode = CType(1, PanelSizingMode)

        textStatusPanel = New UltraStatusPanel()
        textStatusPanel.Width = 270
        textStatusPanel.Style = CType(11, PanelStyle)
        textStatusPanel.SizingMode = CType(3, PanelSizingMode)
        textStatusPanel.ToolTipText = "Show's the current selected item's properties"


        paperSizeStatusPanel = New UltraStatusPanel()
        paperSizeStatusPanel.SizingMode = CType(1, PanelSizingMode)

        GalnoRelStatusBar.Panels.Add(textStatusPanel)
        GalnoRelStatusBar.Panels.Add(paperSizeStatusPanel)
    End Sub

    ''' <summary>
    ''' Returns True when the counters, print adapter and drawing list are set up; any exception is
    ''' shown through LoggingHandler and turned into False, which the constructor keeps for
    ''' Successful.
    ''' </summary>
    Private Function InitializeLabelDesignerVariables() As Boolean

        Dim retVal As Boolean

        Try

            ' Label counter so we can name the labels when inserting.
            _lblCounter = 0
            _imgCounter = 0
            _bcCounter = 0

            ' Initialize the print adapter methods
            InitializePrintAdapterMethod()

            ' Initialize the list to save all the drawn shapes.
            al_DrawingPoints = New List(Of DrawInfo)


            retVal = True
        Catch ex As Exception
            LoggingHandler.DisplayAndHandleError(ex, "The ZenneRix Label Designer encountered an error while loading.")
            retVal = False
        End Try

        Return retVal
    End Function

    Private Sub InitializePrintAdapterMethod()
        Try
            ' The adapter comes from LabelPrintForm, so InitializeComponent must have run first.
            ' The AddSupportedType calls register the three component classes and
            ' BarcodeNETWorkShop.BarcodeNETWindows with it; an exception leaves the setup as far
            ' as it got.
            m_PrintMethodAdapter = DirectCast(LabelPrintForm.GetPrintMethod(GetType(PrintMethodPrint)), IPrintMethodAdapter)

            m_PrintMethodAdapter.AddSupportedType(GetType(BarcodeInfo))
            m_PrintMethodAdapter.AddSupportedType(GetType(ImageInfo))
            m_PrintMethodAdapter.AddSupportedType(GetType(LabelInfo))
            m_PrintMethodAdapter.AddSupportedType(GetType(BarcodeNETWorkShop.BarcodeNETWindows))
        Catch ex As Exception
        End Try
    End Sub

    '**************************************************************************
    ' Public Properties
    '**************************************************************************
    Public Property LabelPrintMethod As Elvetix.Labels.LabelPrintMethod
        Get
            ' Plain field access; setting it changes only which branch PrintLabel takes, not the
            ' menu state.
            Return _printMethod
        End Get
        Set(value As Elvetix.Labels.LabelPrintMethod)
            _printMethod = value
        End Set
    End Property

    '********************************************************************************
    ' The following sets of functions are used to load and save data and images
    '********************************************************************************
    Public Sub LoadLabel(labelId As Integer)
        Dim record As LabelRecord = Nothing

        Dim lbl As IntraLabel = FileUtilities.FileUtilities.LoadFromDatabase(labelId, record)
        ' LoadLabel(lbl) clears the panel even when lbl is Nothing, so a failed load leaves an
        ' empty design of the previous size.
        LoadLabel(lbl)

        ' LoadFromDatabase fills record; when it is still Nothing the title keeps the Untitled
        ' text that LoadLabel(labelData) wrote.
        If record IsNot Nothing Then
            loadedLabelRec = record
            loadedLabelLocation = Nothing

            Text = "GalnoRel - " & record.Name
        End If
    End Sub

    Public Sub LoadLabel(filepath As String)
        Dim labelData As IntraLabel = Elvetix.Labels.FileUtilities.FileUtilities.LoadFromFile(filepath)
        LoadLabel(labelData)

        If labelData IsNot Nothing Then
            ' Only fileTitleName changes here, not the window title; ImportLabel writes the title
            ' afterwards.
            fileTitleName = Path.GetFileName(filepath)
            loadedLabelRec = Nothing
            loadedLabelLocation = filepath
        End If
    End Sub

    ''' <summary>
    ''' Resets the whole design surface and then rebuilds it from labelData. Handlers and pc wiring
    ''' come off the old components before the panel's controls are cleared and the shape list is
    ''' replaced; for a label that is not Nothing the page size, components, shapes and stacking are
    ''' restored in that order, with layout suspended for the rebuild.
    ''' </summary>
    Private Sub LoadLabel(labelData As IntraLabel)
        ' Reset first so a Nothing label leaves an Untitled design; the public overloads then set
        ' the real name.
        fileTitleName = "Untitled"
        Text = "GalnoRel - " & fileTitleName

        With workPanel
            .SuspendLayout()

            ' Has to run before _controls.Clear, since RemoveWiredControls walks _controls to find
            ' what to unhook.
            RemoveWiredControls()
            _controls.Clear()

            ' Wipes the shapes painted straight onto the panel; they are not child controls and
            ' would stay visible until the next repaint.
            Using grPanel As Graphics = .CreateGraphics
                grPanel.Clear(.BackColor)
            End Using

            al_DrawingPoints = New List(Of DrawInfo)

            .Controls.Clear()

            If labelData IsNot Nothing Then
                ' The size is applied while the panel is empty, so ResizeWorkPanel's off-panel
                ' check finds nothing to move and only the grid and form size change.
                currentPageSize = labelData.Size
                ResizeWorkPanel()

                For Each labelComponent In labelData.Components
                    Dim ctrl As Control

                    ' Components are expected to be controls; the DirectCast throws for any that
                    ' is not.
                    ctrl = DirectCast(labelComponent, Control)

                    Select Case labelComponent.Type
                        Case EntryType.Label, EntryType.Barcode, EntryType.Image
                            ' Transparent background and black text are set on every loaded
                            ' component, whatever was stored.
                            ctrl.BackColor = Color.Transparent
                            ctrl.ForeColor = Color.Black

                            AddHandler ctrl.MouseUp, AddressOf Control_MouseUp
                            AddHandler ctrl.DoubleClick, AddressOf ControlDoubleClickEvent
                            AddHandler ctrl.MouseEnter, AddressOf ControlMouseEnterEvent
                            AddHandler ctrl.MouseLeave, AddressOf ControlMouseLeaveEvent
                            AddHandler ctrl.MouseMove, AddressOf ControlMouseMoveEvent

                            .Controls.Add(ctrl)
                            _controls.Add(ctrl)

                            pc.WireControl(ctrl)
                        Case Else
                            ' An unknown component type aborts the load with an ArgumentException;
                            ' components added before it stay on the panel.
                            Throw New ArgumentException("Invalid Label Component Type: " & labelComponent.[GetType]().Name)
                    End Select
                Next

                For Each w As DrawInfo In labelData.CustGraphics
                    al_DrawingPoints.Add(w)
                Next
                ' Restores stacking: component w is moved to the InitialZIndex that
                ' GenerateIntraLabel captured with GetChildIndex. This depends on _controls(w) and
                ' labelData.Components(w) being the same component, which holds because the loop
                ' above adds them in the same order.
                For w As Integer = 0 To _controls.Count - 1
                    .Controls.SetChildIndex(_controls(w), labelData.Components(w).InitialZIndex)
                Next
            End If

            .ResumeLayout(False)
            .Refresh()
        End With

        ReDrawLines()
    End Sub

    ''' <summary>
    ''' Undoes what AddControl and LoadLabel hook up on each entry of _controls; each control has
    ''' its own Try so one failure does not stop the rest. Used around captures and printing, and
    ''' before _controls is cleared, so no handler stays on a control that is being replaced.
    ''' </summary>
    Private Sub RemoveWiredControls()
        workPanel.SuspendLayout()

        For Each ctrl In _controls
            Try
                RemoveHandler ctrl.MouseUp, AddressOf Control_MouseUp
                RemoveHandler ctrl.DoubleClick, AddressOf ControlDoubleClickEvent
                RemoveHandler ctrl.MouseEnter, AddressOf ControlMouseEnterEvent
                RemoveHandler ctrl.MouseLeave, AddressOf ControlMouseLeaveEvent
                RemoveHandler ctrl.MouseMove, AddressOf ControlMouseMoveEvent

                pc.UnWireControl(ctrl)
            Catch ex As Exception

            End Try
        Next

        workPanel.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' Counterpart of RemoveWiredControls that adds the same five handlers and the pc wiring back
    ''' after a capture or print. Calling it twice without a removal in between attaches each
    ''' handler twice.
    ''' </summary>
    Private Sub AddWiredControls()
        workPanel.SuspendLayout()

        For Each ctrl In _controls
            Try
                AddHandler ctrl.MouseUp, AddressOf Control_MouseUp
                AddHandler ctrl.DoubleClick, AddressOf ControlDoubleClickEvent
                AddHandler ctrl.MouseEnter, AddressOf ControlMouseEnterEvent
                AddHandler ctrl.MouseLeave, AddressOf ControlMouseLeaveEvent
                AddHandler ctrl.MouseMove, AddressOf ControlMouseMoveEvent

                pc.WireControl(ctrl)
            Catch ex As Exception
            End Try
        Next

        workPanel.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' Pen width for new shapes, read from the size combo's selected data value (1 to 5); the
    ''' setter writes the combo's value directly.
    ''' </summary>
    Private Property ShapeWidth As Integer
        Get
            Return DirectCast(shapeSizeTool.Value, Integer)
        End Get
        Set
            shapeSizeTool.Value = Value
        End Set
    End Property

    Private ReadOnly Property PageSize As Size
        Get
            Return currentPageSize
        End Get
    End Property

    ''' <summary>
    ''' Custom paper of the label size. PaperSize counts hundredths of an inch, so a 400 x 300 label
    ''' becomes a 4 x 3 inch page.
    ''' </summary>
    Private ReadOnly Property PaperSize As PaperSize
        Get
            Return New PaperSize("Custom", PageSize.Width, PageSize.Height)
        End Get
    End Property

    ''' <summary>
    ''' Parses a "W x H" string: the width is everything before the character that precedes the
    ''' first x, so "100 x 50" gives 100 and 50. Non-numeric parts make CInt throw, and a string
    ''' without an x makes Substring throw.
    ''' </summary>
    Private Function GetPaperSize(ByVal paperchange As String) As Size
        Dim values(2) As Integer
        Dim width As Integer = 0
        Dim height As Integer = 0

        width = CInt(paperchange.Substring(0, paperchange.IndexOf("x") - 1).Trim)
        paperchange = paperchange.Remove(0, paperchange.IndexOf("x") + 1)
        height = CInt(paperchange.Trim)

        Return New Size(width, height)
    End Function

    '********************************************************************************
    ' Resizes the workPanel according to the indicated Paper Size specifications
    '********************************************************************************
    Private Sub ResizeWorkPanel()
        ' The work panel takes the label size exactly, the grid image is rebuilt from the new
        ' client size, and the form is then sized around the panel.
        Dim labelWidth As Integer = PageSize.Width
        Dim labelHeight As Integer = PageSize.Height

        workPanel.Size = New Size(labelWidth, labelHeight)

        _gridLinesImage = DrawGridLines()

        paperSizeStatusPanel.Text = labelWidth.ToString & " x " & labelHeight.ToString

        ' Form width is the label width plus 40 but at least MINFORMWIDTH; the height adds 215. A
        ' 400 x 300 label gives a 648 x 515 form, an 800 x 300 label an 840 x 515 form.
        Dim designerFormWidth As Integer = labelWidth + 40
        If designerFormWidth < MINFORMWIDTH Then
            designerFormWidth = MINFORMWIDTH
        End If
        Dim designerFormHeight As Integer = labelHeight + 135 + 80

        'Resize the Form to the new label size + Ribbons and Tool Menus and Buttons etc. 
        Me.Size = New Size(designerFormWidth, designerFormHeight)

        Me.Refresh()

        'User has modified the label size & the new size is actually smaller when displayed on screen?
        'If some portion/area of the current work area is LARGER than
        ' the new PageSize area we need to Move those objects inside.
        Dim bItemsMoved As Boolean = False
        workPanel.SuspendLayout()

        ' Only exact LabelInfo, ImageInfo and BarcodeInfo types are checked, since GetType Is
        ' skips subclasses. A control whose lower-right corner passes the new panel edge is moved
        ' to 0,0 rather than clipped: on a 400 x 300 panel a 50-wide component at 380,10 has its
        ' corner at 430 and is moved.
        For Each c As Control In workPanel.Controls
            'Just compare BarcodeNets, ImageInfo's, and Labels who are REGULAR Styled Controls

            If c.GetType Is GetType(BarcodeInfo) Or c.GetType Is GetType(ImageInfo) Or c.GetType Is GetType(LabelInfo) Then
                'Use the CURRENT 'Lower Right' Picture Box Corner
                Dim crnr As New Point(c.Location.X + c.Size.Width, c.Location.Y + c.Size.Height) 'the Pic-Box's current lower Right Hand Corner
                'Compare PB corner against the WorkPanel NEW Size(W x H)
                Dim wrkpanelcrnr As New Point(workPanel.Size.Width, workPanel.Size.Height)
                'If WP Smaller then...
                If crnr.X > wrkpanelcrnr.X Or crnr.Y > wrkpanelcrnr.Y Then
                    'Move Control to the UpperLeft corner of the 'Current' WorkPanel 
                    bItemsMoved = True
                    c.Location = New Point(0, 0)
                End If
            End If
        Next

        workPanel.ResumeLayout(False)

        'Notify User that we moved something and explain why..
        If bItemsMoved Then
            MessageBox.Show("Some of the items had to be moved into the label pane since they were off the work area.  Please make corrections as necessary.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Result of InitializeLabelDesignerVariables from the constructor; later loads and saves do
    ''' not change it.
    ''' </summary>
    Public ReadOnly Property Successful As Boolean
        Get
            Return loadedSuccessfully
        End Get
    End Property

    Private Sub workPanel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles workPanel.Click
        pc.HideHandles()

        ReDrawLines()
    End Sub

    '********************************************************************************
    '  ControlMouseMoveEvent	Used to display coordinates in the Status Bar
    '
    '********************************************************************************
    Private Sub ControlMouseMoveEvent(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Uses the cursor position because e is relative to the component under the mouse;
        ' converting through workPanel gives label coordinates, so a component at 100,50 with the
        ' mouse 5,5 inside it shows 105,55.
        Dim pt As Point = workPanel.PointToClient(Cursor.Position)

        GalnoRelStatusBar.Panels(0).Text = pt.X & "," & pt.Y
    End Sub

    '********************************************************************************
    '  ControlMouseEnterEvent	Used to display properties in the Status Bar
    '
    '********************************************************************************
    Private Sub ControlMouseEnterEvent(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Shows text such as "Type: Label X: 10 Y: 20 W: 100 H: 23" for a text component at 10,20;
        ' a sender that is not an ILabelComponent leaves the panel unchanged.
        If sender IsNot Nothing AndAlso TypeOf (sender) Is ILabelComponent Then
            Dim ctrl As ILabelComponent = DirectCast(sender, ILabelComponent)
            Dim X As String = ctrl.Location.X.ToString
            Dim Y As String = ctrl.Location.Y.ToString
            Dim H As String = ctrl.Size.Height.ToString
            Dim W As String = ctrl.Size.Width.ToString
            Dim componentType As String = ctrl.Type.ToString

            textStatusPanel.Text = "Type: " & componentType & " X: " & X & " Y: " & Y & " W: " & W & " H: " & H
        End If
    End Sub

    '********************************************************************************
    '  ControlMouseLeaveEvent	Used to display properties in the Status Bar
    '
    '********************************************************************************
    Private Sub ControlMouseLeaveEvent(ByVal sender As Object, ByVal e As System.EventArgs)
        textStatusPanel.Text = String.Empty
    End Sub

    '********************************************************************************
    '  Control_MouseUp is wired up for each Label Item.  Its used to pop up a context
    '	menu with the appropriate properties.
    '
    '********************************************************************************
    Private Sub Control_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' The cast throws for a sender that is not a control; every AddHandler in this class
        ' targets a control. The first matching interface picks the menu, checking text, then
        ' barcode, then image, and any open copy is closed before it is shown again at the click
        ' point.
        Dim ctrl As Control = DirectCast(sender, Control)

        If e.Button = MouseButtons.Right Then
            'display a context menu for the selected item
            If TypeOf sender Is ITextComponent Then
                textComponentContextMenu.ClosePopup()
                textComponentContextMenu.ShowPopup(ctrl.PointToScreen(e.Location), ctrl)
            ElseIf TypeOf sender Is IBarcodeComponent Then
                barcodeComponentContextMenu.ClosePopup()
                barcodeComponentContextMenu.ShowPopup(ctrl.PointToScreen(e.Location), ctrl)
            ElseIf TypeOf sender Is IImageComponent Then
                imageComponentContextMenu.ClosePopup()
                imageComponentContextMenu.ShowPopup(ctrl.PointToScreen(e.Location), ctrl)
            End If
        End If
    End Sub

    '********************************************************************************
    '  ControlDoubleClickEvent
    '
    '********************************************************************************
    Private Sub ControlDoubleClickEvent(ByVal sender As Object, ByVal e As System.EventArgs)
        GetProperties(DirectCast(sender, Control))
    End Sub

    '********************************************************************************
    '  OnKeyUp Override
    '
    '********************************************************************************
    Protected Overrides Sub OnKeyUp(ByVal e As KeyEventArgs)
        ' Handles Delete at form level, which KeyPreview makes possible while a component has
        ' focus; the control leaves both workPanel.Controls and _controls, so the next save no
        ' longer includes it.
        If e.KeyCode = Keys.Delete AndAlso pc.Selected Then
            Dim c As Control = pc.GetSelectedControl

            workPanel.SuspendLayout()

            ' delete control
            RemoveHandler c.DoubleClick, AddressOf ControlDoubleClickEvent

            pc.HideHandles()
            pc.UnWireControl(c)
            workPanel.Controls.Remove(c)
            _controls.Remove(c)
            c.Dispose()

            workPanel.ResumeLayout(False)
            Me.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' The new size is stored only on OK; ResizeWorkPanel then resizes panel and form and moves
    ''' components that no longer fit to 0,0.
    ''' </summary>
    Private Sub PromptUserForNewLabelSize()
        Using dlg As New LabelSizeDialog
            dlg.Text = ResourceValuesContext.Instance.GetString("title_resize_label")
            dlg.StartPosition = FormStartPosition.CenterParent
            dlg.ApplyControlTheme()
            dlg.LabelSize = PageSize

            If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                currentPageSize = dlg.LabelSize
                ResizeWorkPanel()
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Cancel leaves the current label untouched. On OK the builder's label of the chosen size goes
    ''' through LoadLabel like any loaded label, and both source fields are cleared so the next Save
    ''' opens the database dialog.
    ''' </summary>
    Private Sub NewLabel()
        Using resizer As New LabelSizeDialog
            resizer.LabelSize = PageSize

            If resizer.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim builder As New IntraLabelBuilder(resizer.LabelSize)
                LoadLabel(builder.Label)
                loadedLabelRec = Nothing
                loadedLabelLocation = Nothing
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Generates an intra label from all user data & drawn content.
    ''' </summary>
    ''' <returns>IntraLabel object</returns>
    Private Function GenerateIntraLabel() As IntraLabel
        ' TakePreviewImage runs first, so the preview is captured with gridlines paused and
        ' component wiring taken off and put back.
        Dim builder As New IntraLabelBuilder
        builder.Size = PageSize
        builder.PreviewImage = TakePreviewImage()

        For Each ctrl As Control In _controls
            Dim labelComponent = DirectCast(ctrl, ILabelComponent)
            ' The current child index is written into each component; LoadLabel reads it back as
            ' InitialZIndex to restore stacking. Components are saved in _controls order.
            labelComponent.InitialZIndex = workPanel.Controls.GetChildIndex(ctrl)
            builder.Components.Add(labelComponent)
        Next

        If al_DrawingPoints IsNot Nothing Then
            For Each dp As DrawInfo In al_DrawingPoints
                builder.CustGraphics.Add(dp)
            Next
        End If

        Return builder.Label
    End Function

    ''' <summary>
    ''' Picks the overwrite target by source: a database record comes first, then a file path, and a
    ''' label with neither goes to the database dialog. Declining either confirmation saves nothing.
    ''' </summary>
    Private Sub SaveLabel()
        If loadedLabelRec IsNot Nothing Then
            If MessageBox.Show("Are you sure that you want to overwrite the label: '" & loadedLabelRec.Name & "'", "Overwrite Label", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                Dim labelData As IntraLabel = GenerateIntraLabel()
                ' Passes the record's own name, description and id, so this save is aimed at the
                ' same record.
                SaveLabelToDatabase(loadedLabelRec.Name, loadedLabelRec.Description, labelData, loadedLabelRec.Id)
            End If
        ElseIf Not String.IsNullOrEmpty(loadedLabelLocation) Then
            If MessageBox.Show("Are you sure that you want to overwrite the label: '" & Path.GetFileName(loadedLabelLocation) & "'", "Overwrite Label", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                Dim labelData As IntraLabel = GenerateIntraLabel()
                ' ExportLabel also sets the title to the file name and keeps loadedLabelLocation
                ' pointing at it.
                ExportLabel(loadedLabelLocation, labelData)
            End If
        Else
            PromptSaveLabelToDatabase()
        End If
    End Sub

    Private Sub PromptSaveLabelToDatabase()
        ' The label and its preview image are generated before the dialog opens, so the dialog can
        ' show the preview.
        Dim labelData As IntraLabel = GenerateIntraLabel()

        Using dlg As New AddLabelDialog(labelData.PreviewImage)
            dlg.StartPosition = FormStartPosition.CenterParent
            dlg.ApplyControlTheme()

            If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim labelId As Integer = 0

                ' Id 0 asks for a new record; an id is passed only when the user chose to
                ' overwrite and the dialog supplied one.
                If dlg.OverwriteExistingLabel Then
                    If dlg.LabelID.HasValue Then
                        labelId = dlg.LabelID.Value
                    Else
                        labelId = 0
                    End If
                Else
                    labelId = 0
                End If

                SaveLabelToDatabase(dlg.LabelName, dlg.LabelDescription, labelData, labelId)
            End If
        End Using

        ' Repaints the shapes over whatever the closing dialog covered, since they exist only as
        ' pixels on the panel.
        ReDrawLines()
    End Sub

    ''' <summary>
    ''' Stays False until a database save gets past UpdateLabel; file exports do not set it, and
    ''' only this class can.
    ''' </summary>
    Public Property SavedLabel As Boolean
        Get
            Return _bSavedLabel
        End Get
        Private Set(value As Boolean)
            _bSavedLabel = value
        End Set
    End Property

    ''' <summary>
    ''' Serializes the label to bytes, stores them through ZenneRixData.UpdateLabel and returns
    ''' True, or shows an error and returns False; the cursor is restored in Finally in both cases.
    ''' </summary>
    Private Function SaveLabelToDatabase(labelName As String, labelDesc As String, labelData As IntraLabel, Optional ByVal LabelID As Integer = 0) As Boolean
        Dim myLabel As Byte()
        Dim retVal As Boolean
        Try

            Cursor.Current = Cursors.WaitCursor
            ' The label is serialized to memory first so the database record gets one complete
            ' byte array.
            Using memStream As New MemoryStream
                IntraLabelFileHelper.Save(labelData, memStream)
                memStream.Flush()

                myLabel = memStream.ToArray
            End Using

            Try
                Dim record As New LabelRecord

                record.Id = LabelID
                record.Name = labelName
                record.Description = labelDesc
                record.Data = myLabel

                ' using the base of a 1 as the pk identity field in intra as we 
                '  dont want to allow a id that would default to zero.
                LabelID = ZenneRixData.UpdateLabel(record)
                ' The id from UpdateLabel becomes the current record only when it is positive; a
                ' zero or negative id still counts as saved but leaves loadedLabelRec and the
                ' title unchanged.
                record.Id = LabelID
                If LabelID > 0 Then
                    Text = "GalnoRel - " & labelName

                    loadedLabelRec = record
                    loadedLabelLocation = Nothing
                End If
                SavedLabel = True
            Catch ex As Exception
                LoggingHandler.DisplayAndHandleError(ex, "There has been an error when trying to save the label to the Database.  Please make sure you have enough space or access rights to the drive you are saving too", "Error Saving File")
                retVal = False
                Return retVal
            End Try

        Catch ex As Exception
            LoggingHandler.DisplayAndHandleError(ex, "There has been an error when trying to save the label to the Database.  Please make sure you have enough space or access rights to the drive you are saving too", "Error Saving File")
            retVal = False
            Return retVal

        Finally
            Cursor.Current = Cursors.Default
        End Try
        retVal = True
        Return retVal
    End Function

    '********************************************************************************
    '  PromptLoadLabel
    '
    '********************************************************************************
    Private Sub PromptLoadLabel()
        ' On OK the dialog's LabelID is expected to have a value; LoadLabel(Integer) then replaces
        ' the design.
        Using dlg As New LabelDialog
            dlg.StartPosition = FormStartPosition.CenterParent
            dlg.ApplyControlTheme()

            If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                LoadLabel(dlg.LabelID.Value)
            End If
        End Using

        ReDrawLines()
    End Sub

    Private Sub ImportLabel()
        Using fOpen As New OpenFileDialog()
            ' The dialog is single-select, so FileNames holds at most one name and FileName is
            ' that file.
            fOpen.DefaultExt = "ibl"
            fOpen.Filter = "Intra Label Files (*.ibl)|*.ibl"
            fOpen.ShowDialog()

            ' FileNames is empty when the dialog is cancelled, which leaves the current label
            ' untouched. The title is rewritten from fileTitleName only when a file is chosen.
            If (fOpen.FileNames.Length > 0) Then
                LoadLabel(fOpen.FileName)

                Me.Text = "GalnoRel - " & fileTitleName
            End If
        End Using

        ReDrawLines()
    End Sub

    ''' <summary>
    ''' Cancel writes nothing; when the write fails, ExportLabel shows its own error message.
    ''' </summary>
    Private Function PromptExportLabel() As Boolean
        Using fSave As New SaveFileDialog()
            fSave.Filter = "Intra Label Files (*.ibl)|*.ibl"

            ' Set this for additional file types
            fSave.FilterIndex = 2
            ' RestoreDirectory puts the process's current directory back after the dialog closes.
            fSave.RestoreDirectory = True

            If fSave.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ExportLabel(fSave.FileName, GenerateIntraLabel())
            End If
        End Using

        ReDrawLines()

        Return False
    End Function

    ''' <summary>
    ''' Serialization finishes in memory before File.WriteAllBytes, so an exception while
    ''' serializing leaves an existing file unchanged. On success the file becomes the label's
    ''' source: the title takes its name and the database record is cleared, so a later Save
    ''' overwrites this file.
    ''' </summary>
    Private Function ExportLabel(filepath As String, labelData As IntraLabel) As Boolean
        Dim myLabel As Byte()
        Try
            '  Serialize the Label into a byte array.
            Using stream As New MemoryStream
                IntraLabelFileHelper.Save(labelData, stream)
                stream.Flush()

                myLabel = stream.ToArray
            End Using

            '  Write the Label to the File.  If problems arises, we will catch the exception.
            File.WriteAllBytes(filepath, myLabel)

            Me.Text = "GalnoRel - " & Path.GetFileName(filepath)

            loadedLabelRec = Nothing
            loadedLabelLocation = filepath

            Return True
        Catch ex As Exception
            MessageBox.Show("There has been an error when trying to save the file.  Please make sure you have enough space or access rights to the drive you are saving too.", "Error Saving File", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Renders the work panel into a bitmap and returns it as JPEG bytes. Component wiring is taken
    ''' off before the capture and put back after; gridlines are not paused, so they appear when the
    ''' toggle is checked.
    ''' </summary>
    Private Function TakeSnapshot() As Byte()
        'remove control window proc
        RemoveWiredControls()

        Refresh()

        Dim c As Control = workPanel
        Dim screenRectanPanel As Rectangle = New Rectangle(New Point(0, 0), c.Size)
        Dim screenCaptureBmp = New Bitmap(screenRectanPanel.Width, screenRectanPanel.Height)
        Dim gScreen = Graphics.FromImage(screenCaptureBmp)

        ' LabelPrintForm.PrintControl draws the panel into the bitmap's graphics at scale 1, one
        ' bitmap pixel per panel pixel.
        Me.LabelPrintForm.PrintControl(gScreen, screenRectanPanel, c, 1.0F)
        gScreen.Dispose()

        Dim bytes(-1) As Byte

        Using memStream As New MemoryStream
            'save the bitmap in jpeg format
            screenCaptureBmp.Save(memStream, System.Drawing.Imaging.ImageFormat.Jpeg)
            'dispose the bitmap
            screenCaptureBmp.Dispose()

            bytes = memStream.ToArray
        End Using

        AddWiredControls()
        Refresh()

        Return bytes
    End Function

    ''' <summary>
    ''' Takes a snapshot of the work panel with no gridlines.
    ''' </summary>
    ''' <returns>Preview image.</returns>
    Private Function TakePreviewImage() As Image
        ' Wiring comes off and gridlines are paused before Refresh, so the panel is repainted in
        ' the state that is captured; both are restored afterwards. Shapes reach the image through
        ' LabelPrintForm_PostDraw.
        RemoveWiredControls()
        _bPauseDrawingGridlines = True
        Me.Refresh()

        Dim target As Control = workPanel
        Dim screenRectanPanel As New Rectangle(New Point(0, 0), target.Size)
        Dim preview As New Bitmap(screenRectanPanel.Width, screenRectanPanel.Height)

        Using g = Graphics.FromImage(preview)
            LabelPrintForm.PrintControl(g, screenRectanPanel, target, 1.0F)
        End Using

        AddWiredControls()
        _bPauseDrawingGridlines = False
        Me.Refresh()

        Return preview
    End Function

    ''' <summary>
    ''' Focus moves to the form and component wiring comes off before the dialog; printing happens
    ''' only on OK. Gridline painting is paused for GeneratePrintForm and Print and resumed in
    ''' Finally, and the wiring is restored whether or not the user printed.
    ''' </summary>
    Private Sub PrintLabelForm()
        MyBase.Select()
        pc.HideHandles()

        'remove control window proc
        RemoveWiredControls()

        Using PD As New PrintDialog()
            PD.Document = LabelPrintDocument
            PD.PrinterSettings = LabelPrintForm.PrinterSettings
            ' The printer settings' default paper is set to the custom label size before the
            ' dialog is shown.
            PD.PrinterSettings.DefaultPageSettings.PaperSize = New PaperSize("Custom", PaperSize.Width, PaperSize.Height)

            'display the dialog
            If PD.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Try
                    LabelPrintForm.PrinterSettings = PD.PrinterSettings
                    LabelPrintForm.DocumentName = fileTitleName
                    _bPauseDrawingGridlines = True
                    GeneratePrintForm()
                    LabelPrintForm.Print()
                Catch ex As Exception
                    LoggingHandler.DisplayAndHandleError(ex, "An error occurred printing the label.")
                Finally
                    _bPauseDrawingGridlines = False
                End Try
            End If
        End Using

        'add the control window proc again
        AddWiredControls()
    End Sub

    ''' <summary>
    ''' Builds one default per mapped field: each template text or barcode component maps its MapTo
    ''' field to that field's own text. The first component for a field wins and later ones mapped
    ''' to the same field are skipped; non-template components add nothing.
    ''' </summary>
    Private Function GetLabelDefaultValues(lbl As IntraLabel) As Dictionary(Of LabelField, Object)
        Dim retVal As New Dictionary(Of LabelField, Object)
        Dim field As LabelField = Nothing
        Dim value As Object = Nothing

        For Each cp In lbl.Components
            field = Nothing
            value = Nothing

            If TypeOf cp Is ITextComponent Then
                If cp.IsTemplate Then
                    field = cp.MapTo
                    value = cp.MapTo.ToString
                End If
            ElseIf TypeOf cp Is IBarcodeComponent Then
                If cp.IsTemplate Then
                    field = cp.MapTo
                    value = cp.MapTo.ToString
                End If
            End If

            If field IsNot Nothing AndAlso Not retVal.ContainsKey(field) Then
                retVal.Add(field, value)
            End If
        Next

        Return retVal
    End Function

    ''' <summary>
    ''' The direct methods convert the label to printer language text and send it raw; any other
    ''' method prints through the form path.
    ''' </summary>
    Private Sub PrintLabel()
        Select Case LabelPrintMethod
            Case Elvetix.Labels.LabelPrintMethod.EplDirect, Elvetix.Labels.LabelPrintMethod.ZplDirect
                Dim lbl As IntraLabel = GenerateIntraLabel()
                Dim labelDefaults = GetLabelDefaultValues(lbl)

                Using printDlg As New PrintDialog
                    'display the dialog
                    If printDlg.ShowDialog() = DialogResult.OK Then
                        Dim selectedPrinter As New System.Drawing.Printing.PrinterSettings With {
                            .PrinterName = printDlg.PrinterSettings.PrinterName
                        }
                        ' The resolution comes from a fresh PrinterSettings holding only the
                        ' chosen printer name, so it is that printer's default resolution; only
                        ' its horizontal value is passed to the converter as dpi.
                        Dim dpi As Integer = selectedPrinter.DefaultPageSettings.PrinterResolution.X
                        Dim convertedLabel As String = Nothing

                        If LabelPrintMethod = Elvetix.Labels.LabelPrintMethod.ZplDirect Then
                            convertedLabel = ZplLabelConverter.Create(lbl, dpi, labelDefaults, Nothing)
                        ElseIf LabelPrintMethod = Elvetix.Labels.LabelPrintMethod.EplDirect Then
                            convertedLabel = EplLabelConverter.Create(lbl, dpi, labelDefaults, Nothing)
                        Else
                            Throw New NotImplementedException("The specified print method is not supported in the designer: " & LabelPrintMethod.ToString)
                        End If

                        ' The converted string goes to the printer chosen in the dialog under the
                        ' job name "GalnoRel Print".
                        TalriTia.Windows.Printing.RawPrinterHelper.SendStringToPrinter("GalnoRel Print", printDlg.PrinterSettings.PrinterName, convertedLabel)
                    End If
                End Using
            Case Else
                'printing through the print form is the default
                PrintLabelForm()
        End Select
    End Sub

    Private Sub PrintPreviewLabel()
        Try
            ' The document's paper is set to the label size on every call, so a resize since the
            ' last preview shows up. LabelPrintDocument_PrintPage renders the page; any exception
            ' is shown as its message only.
            LabelPrintDocument.DefaultPageSettings.PaperSize = PaperSize
            LabelPrintPreviewDialog.Document = LabelPrintDocument
            LabelPrintPreviewDialog.ShowDialog()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    '********************************************************************************
    ' The following sets of functions are used for placing Labels, Images etc onto 
    '   the Label Designer.
    '********************************************************************************
    Private Function InsertNewLabel() As ITextComponent
        ' Ribbon inserts place new text at the top-left corner of the label.
        Return InsertNewLabel(New Point(0, 0))
    End Function

    Private Function InsertNewLabel(loc As Point) As ITextComponent
        Dim l As New LabelInfo

        ' The counter is raised before naming, so the first label is Label1. Transparent
        ' background and black text match what LoadLabel applies to loaded components.
        _lblCounter += 1
        l.Text = "Label"
        l.Name = "Label" & _lblCounter.ToString
        l.TextAlign = ContentAlignment.TopLeft
        l.BackColor = Color.Transparent
        l.ForeColor = Color.Black
        l.Location = loc

        AddControl(l)

        Return l
    End Function

    Private Function InsertNewImage() As IImageComponent
        Return InsertNewImage(New Point(0, 0))
    End Function

    Private Function InsertNewImage(loc As Point) As IImageComponent
        Dim newImage As New ImageInfo()

        _imgCounter += 1
        ' New images start with the NoImage resource and are named through Key rather than Name.
        newImage.Image = My.Resources.NoImage
        newImage.Key = "Image" & _imgCounter.ToString
        newImage.Description = ""
        newImage.BackColor = Color.Transparent

        AddControl(newImage)

        Return newImage
    End Function

    Private Function InsertNewBarcode() As IBarcodeComponent
        Dim barcode As IBarcodeComponent
        ' The barcode dialog opens with Nothing for the barcode and gets the template names from
        ' GetLabelValuesBuilder. Any result other than Cancel counts as accept, and only then is
        ' the counter raised.
        Dim barcodeForm As New BarcodeProperties(Nothing, GetLabelValuesBuilder.GetBarcodeComponentTemplateNames())
        barcodeForm.StartPosition = FormStartPosition.CenterParent
        barcodeForm.ApplyControlTheme()

        If barcodeForm.ShowDialog <> Windows.Forms.DialogResult.Cancel Then
            _bcCounter += 1

            Dim bi As BarcodeInfo = barcodeForm.GetBarcode
            bi.Name = "Barcode" & _bcCounter.ToString

            AddControl(bi)

            barcode = bi
        Else
            barcode = Nothing
        End If

        ' The dialog is disposed after GetBarcode has been read, whichever way it closed.
        barcodeForm.Dispose()

        Return barcode
    End Function

    ''' <summary>
    ''' Fetches item, history and recipient variables on each call and passes the profile name as a
    ''' delegate, so it is read when the builder asks for it.
    ''' </summary>
    Private Function GetLabelValuesBuilder() As LabelValuesBuilder
        Dim itemVars = ZenneRixData.GetItemVars
        Dim historyVars = ZenneRixData.GetHistoryVars
        Dim recipVars = ZenneRixData.GetRecipVars

        Return New LabelValuesBuilder(itemVars, historyVars, recipVars,
                                      Function()
                                          Return ZenneRixData.ProfileName
                                      End Function)
    End Function

    ''' <summary>
    ''' Single entry point for new components: it hooks the same five mouse handlers LoadLabel uses,
    ''' adds the control to workPanel.Controls and _controls, brings it to the top of the stacking
    ''' order, and wires it to pc after layout resumes. Removing a component means undoing each of
    ''' these steps, as DeleteControl does.
    ''' </summary>
    Private Sub AddControl(controlToAdd As Control)
        'add right click
        AddHandler controlToAdd.MouseUp, AddressOf Control_MouseUp
        'add double click event
        AddHandler controlToAdd.DoubleClick, AddressOf ControlDoubleClickEvent
        'add the control popup for properties
        AddHandler controlToAdd.MouseEnter, AddressOf ControlMouseEnterEvent
        'add the control popup for properties
        AddHandler controlToAdd.MouseLeave, AddressOf ControlMouseLeaveEvent
        AddHandler controlToAdd.MouseMove, AddressOf ControlMouseMoveEvent

        workPanel.SuspendLayout()

        '  add the control to the panel
        workPanel.Controls.Add(controlToAdd)
        _controls.Add(controlToAdd)
        controlToAdd.BringToFront()

        workPanel.ResumeLayout(False)

        ' Add Handles
        pc.WireControl(controlToAdd)
    End Sub

    Private Sub DeleteControl()
        DeleteControl(pc.GetSelectedControl)
    End Sub

    ''' <summary>
    ''' Nothing and controls other than LabelInfo, ImageInfo and BarcodeInfo are ignored. The rest
    ''' reverses AddControl: the handlers come off, pc is unwired and its handles hidden, and the
    ''' control leaves the panel and the list before it is disposed.
    ''' </summary>
    Private Sub DeleteControl(c As Control)
        If c Is Nothing Then
            Exit Sub
        End If

        ' delete control
        ' The name counters are not lowered, so a later component never reuses a name still in use.
        If Not (TypeOf c Is LabelInfo OrElse TypeOf c Is ImageInfo OrElse TypeOf c Is BarcodeInfo) Then
            Exit Sub
        End If

        RemoveHandler c.MouseUp, AddressOf Control_MouseUp
        RemoveHandler c.DoubleClick, AddressOf ControlDoubleClickEvent
        RemoveHandler c.MouseEnter, AddressOf ControlMouseEnterEvent
        'remove the control popup for properties
        RemoveHandler c.MouseLeave, AddressOf ControlMouseLeaveEvent
        RemoveHandler c.MouseMove, AddressOf ControlMouseMoveEvent

        pc.UnWireControl(c)

        pc.HideHandles()
        workPanel.Controls.Remove(c)
        _controls.Remove(c)
        c.Dispose()
        Me.Refresh()
    End Sub

    '********************************************************************************
    '  GetProperties displays the Properties Form User Control
    '
    '********************************************************************************
    Private Sub GetProperties(c As Control)
        ' Opens a modal properties dialog picked by the component's concrete type; any result
        ' except Cancel copies the edited values back. Each branch disposes its dialog on both
        ' outcomes, and other types do nothing.
        If c Is Nothing Then
            Exit Sub
        End If

        If TypeOf c Is LabelInfo Then
            Dim f As New LabelProperties(CType(c, LabelInfo), GetLabelValuesBuilder.GetTextComponentTemplateNames())
            f.StartPosition = FormStartPosition.CenterParent
            f.ApplyControlTheme()

            If f.ShowDialog(Me) <> Windows.Forms.DialogResult.Cancel Then
                ' Font, text and name are the values copied from the dialog's control into the
                ' component on the panel.
                DirectCast(c, LabelInfo).Font = f.GetControl.Font
                DirectCast(c, LabelInfo).Text = f.GetControl.Text
                DirectCast(c, LabelInfo).Name = f.GetControl.Name
                f.Dispose()
                Me.Refresh()
                Exit Sub
            Else
                f.Dispose()
            End If
        ElseIf TypeOf c Is ImageInfo Then
            Dim f As New ImageProperties(CType(c, ImageInfo), Nothing)
            f.StartPosition = FormStartPosition.CenterParent
            f.ApplyControlTheme()

            If f.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
                ' The edited ImageInfo writes its properties onto the existing component c, which
                ' keeps its handlers and its place in _controls.
                f.GetImageInfo().SetProperties(c)
                f.Dispose()
                Me.Refresh()
                Exit Sub
            Else
                f.Dispose()
            End If
        ElseIf TypeOf c Is BarcodeInfo Then
            Dim f As New BarcodeProperties(CType(c, BarcodeInfo), GetLabelValuesBuilder.GetBarcodeComponentTemplateNames())
            f.StartPosition = FormStartPosition.CenterParent
            f.ApplyControlTheme()

            If f.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
                ' The dialog's barcode copies its properties onto the selected BarcodeInfo with
                ' layout suspended, so the component on the panel stays the same object with its
                ' wiring intact.
                With f.GetBarcode
                    ' get the loaded label properties
                    Dim selectedBarcode As BarcodeInfo = DirectCast(c, BarcodeInfo)

                    ' suspend the work panels layout
                    workPanel.SuspendLayout()

                    ' set the new window properties
                    .SetProperties(selectedBarcode)

                    ' refresh and resume the layout
                    .Refresh()
                    workPanel.ResumeLayout(False)
                End With

                ' dispose the form
                f.Dispose()
                Me.Refresh()
            Else
                f.Dispose()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clones the component into clipControl, records its location, then removes the original
    ''' through DeleteControl, which also unwires it. The parameter is ByRef but the reference is
    ''' not reassigned.
    ''' </summary>
    Private Sub CutLabel(ByRef nc As Control)
        Dim ctrl As Control = nc

        clipControl = Nothing

        pc.UnWireControl(ctrl)

        ' Only allow Cut objects of a label component
        If TypeOf ctrl Is ILabelComponent Then
            clipControl = CType(DirectCast(ctrl, ILabelComponent).Clone, Control)
        End If

        cutCopyPoint = clipControl.Location

        DeleteControl(ctrl)
    End Sub

    ''' <summary>
    ''' Like CutLabel but keeps the original: pc is unwired around the Clone call and wired again,
    ''' and the original gets focus.
    ''' </summary>
    Private Sub CopyLabel(c As Control)
        clipControl = Nothing

        pc.UnWireControl(c)

        If TypeOf c Is ILabelComponent Then
            clipControl = CType(CType(c, ILabelComponent).Clone, Control)

            cutCopyPoint = clipControl.Location
            pc.WireControl(c)

            c.Select()
            Me.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Pastes at the location the clip had when it was cut or copied.
    ''' </summary>
    Private Function Paste() As Control
        Return Paste(cutCopyPoint)
    End Function

    ''' <summary>
    ''' Each paste clones clipControl again and names the copy from the counter of its kind, so
    ''' pasting twice gives two independent components. With nothing clipped it returns Nothing and
    ''' ToolClick selects nothing.
    ''' </summary>
    Private Function Paste(loc As Point) As Control
        If clipControl IsNot Nothing Then
            workPanel.SuspendLayout()

            Dim clone As ILabelComponent = Nothing

            ' cast the current clip control as an ILabelComponent
            If TypeOf clipControl Is ILabelComponent Then
                clone = DirectCast(DirectCast(clipControl, ILabelComponent).Clone, ILabelComponent)
            End If

            If TypeOf clone Is ITextComponent Then
                _lblCounter += 1

                ' With _lblCounter at 6, the copy's Key becomes Label7.
                clone.Key = "Label" & _lblCounter.ToString
                CType(clone, Control).BackColor = Color.Transparent
            ElseIf TypeOf clipControl Is IImageComponent Then
                _imgCounter += 1

                clone.Key = "Image" & _imgCounter.ToString
            ElseIf TypeOf clipControl Is IBarcodeComponent Then
                _bcCounter += 1

                clone.Key = "Barcode" & _bcCounter.ToString
            End If

            Dim clonedCtrl As Control = DirectCast(clone, Control)

            'control can disappear inadvertantly out of bounds.
            If loc.X < 0 OrElse loc.Y < 0 OrElse loc.X + 4 + clonedCtrl.Size.Width > workPanel.Size.Width OrElse loc.Y + 4 + clonedCtrl.Size.Height > workPanel.Size.Height Then
                clonedCtrl.Location = New Point(0, 0)
            Else
                clonedCtrl.Location = loc
            End If

            ' AddControl hooks the handlers, adds the copy and brings it above the control it was
            ' copied from.
            AddControl(clonedCtrl)
            workPanel.Refresh()
            workPanel.ResumeLayout(False)

            Return clonedCtrl
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Sets the print method check marks from LabelPrintMethod just before the Print dropdown
    ''' opens.
    ''' </summary>
    Private Sub IntraDesignToolBarManager_BeforeToolDropdown(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.BeforeToolDropdownEventArgs) Handles IntraDesignToolBarManager.BeforeToolDropdown
        If e.Tool.Key = printTool.Key Then
            UpdatePrintMethodUi()
        End If
    End Sub

    '''<summary>
    ''' The event that manages most of the user feedback based on tooling events and triggers most
    ''' cut/paste events through tagged objects.
    '''</summary>
    Private Sub IntraDesignToolBarManager_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles IntraDesignToolBarManager.ToolClick
        ' Every branch runs with the guard raised; Finally lowers it, so an exception, which is
        ' rethrown unchanged, does not leave later clicks ignored.
        If Not _bIgnoreToolClick Then
            Try
                _bIgnoreToolClick = True

                Select Case e.Tool.Key
                    Case importLabelTool.Key
                        ImportLabel()
                    Case exportLabelTool.Key
                        PromptExportLabel()
                    Case newLabelTool.Key
                        NewLabel()
                    Case saveLabelTool.Key
                        SaveLabel()
                    Case saveAsLabelTool.Key, saveAsToDatabaseTool.Key
                        PromptSaveLabelToDatabase()
                    Case openLabelTool.Key, openFromDatabaseTool.Key
                        PromptLoadLabel()
                    Case printTool.Key
                        PrintLabel()
                    Case printPreviewTool.Key
                        PrintPreviewLabel()
                    Case resizeLabelTool.Key
                        PromptUserForNewLabelSize()
                    ' The keys matched as literal strings here and below are not created in
                    ' InitRibbon; each branch runs only if a tool with that key exists in the
                    ' manager.
                    Case "PageSetupMenuItem"
                        Try
                            Using psd As New PageSetupDialog
                                psd.PageSettings.PaperSize = PaperSize
                                psd.ShowDialog(Me)
                            End Using
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                        End Try
                    Case exitAppTool.Key
                        ' Will not close the application when clicking on Exit while in the Label Designer.
                        workPanel.SuspendLayout()

                        ' Exit detaches component handlers and empties _controls before the form
                        ' is closed and disposed.
                        RemoveWiredControls()
                        _controls.Clear()
                        Me.Close()
                        MyBase.Dispose()
                    Case cutTool.Key
                        If pc.Selected Then
                            CutLabel(pc.GetSelectedControl)
                        End If
                    Case copyTool.Key
                        If pc.Selected Then
                            CopyLabel(pc.GetSelectedControl)
                        End If
                    Case pasteTool.Key, pastePopupTool.Key
                        Dim pastedControl As Control = Nothing

                        ' The paste location depends on where the command came from: a root tool
                        ' owned by the manager pastes at the current mouse position in panel
                        ' coordinates, the work panel menu pastes where it was opened, and any
                        ' other owner, such as a component menu, uses the clip's original
                        ' location.
                        If ReferenceEquals(e.Tool.Owner, IntraDesignToolBarManager) Then
                            pastedControl = Paste(workPanel.PointToClient(Control.MousePosition))
                        ElseIf ReferenceEquals(e.Tool.Owner, workPanelContextMenu) Then
                            pastedControl = Paste(lastMouseRightClick)
                        Else
                            pastedControl = Paste()
                        End If

                        If pastedControl IsNot Nothing Then
                            ' Selecting the pasted control lets the pc.Selected checks in Cut,
                            ' Copy and the other commands act on it at once.
                            pc.SelectControl(pastedControl)
                        End If
                    Case deleteTool.Key
                        DeleteControl()
                    Case insertTextTool.Key
                        If ReferenceEquals(e.Tool.Owner, workPanelContextMenu) Then
                            InsertNewLabel(lastMouseRightClick)
                        Else
                            InsertNewLabel()
                        End If
                    Case insertImageTool.Key
                        ' Image insert does not check the menu origin and places the image at 0,0.
                        InsertNewImage()
                    Case insertBarcodeTool.Key
                        InsertNewBarcode()
                    Case "HelpMenu"
                        'help menu
                    Case "AboutMenuItem"
                        Using m As New AboutGalnoRelDialog
                            m.StartPosition = FormStartPosition.CenterParent
                            m.ApplyControlTheme()

                            m.ShowDialog()
                        End Using
                    Case controlPropertiesTool.Key
                        GetProperties(pc.GetSelectedControl)
                    Case preferencesTool.Key
                        ShowLabelDesignerPreferencesDialog()
                    Case gridLinesToggleTool.Key
                        ' The checked state goes into client settings in memory; workPanel_Paint
                        ' reads gridLinesToggleTool.Checked, so the refresh shows or hides the
                        ' grid.
                        ZenneRixData.GetClientSettings().Designer.ShowGridlines = gridLinesToggleTool.Checked
                        workPanel.Refresh()
                    Case "SnapshotButton"
                        'allow the user to take a snapshot
                        Dim snapshotdlg = New SnapshotDialog
                        snapshotdlg.StartPosition = FormStartPosition.CenterParent
                        snapshotdlg.ApplyControlTheme()

                        If snapshotdlg.ShowDialog() = DialogResult.OK Then
                            Dim bmp = snapshotdlg.GetSnapshot
                            If bmp IsNot Nothing Then
                                ' Added some QC to the naming scheme so labels loaded after the designer opens will
                                '  not conflic with existing names.
                                _imgCounter += 1
                                Dim newImage As New ImageInfo()

                                newImage.Image = bmp
                                newImage.Key = "Image" & _imgCounter.ToString
                                newImage.Description = ""
                                newImage.BackColor = Color.Transparent

                                AddControl(newImage)
                            End If
                        End If
                    Case shapeLineTool.Key, shapeCircleTool.Key, shapeSquareTool.Key
                        ' Drawing mode follows the clicked button's checked state and the shape
                        ' type is read again from all three buttons; unchecking the active shape
                        ' ends drawing and restores the arrow cursor.
                        m_GDIDrawing = DirectCast(e.Tool, StateButtonTool).Checked
                        m_GdiShapeType = SelectedDrawShape

                        If m_GDIDrawing Then
                            workPanel.Cursor = Cursors.Cross
                        Else
                            workPanel.Cursor = Cursors.Arrow
                        End If
                    Case eraseShapesTool.Key
                        workPanel.SuspendLayout()

                        ' Clears the panel pixels and replaces the shape list while the components
                        ' stay; the refresh repaints grid and components, and ReDrawLines in Paint
                        ' finds no shapes left.
                        Using g As Graphics = workPanel.CreateGraphics()
                            g.Clear(workPanel.BackColor)
                        End Using

                        al_DrawingPoints = Nothing
                        al_DrawingPoints = New List(Of DrawInfo)

                        workPanel.Refresh()
                        workPanel.ResumeLayout(False)
                    Case selectControlTool.Key
                        pc.ShowHandles()
                    Case sendToBackTool.Key
                        If pc.Selected Then
                            pc.GetSelectedControl.SendToBack()
                        End If
                    Case bringToFrontTool.Key
                        If pc.Selected Then
                            pc.GetSelectedControl.BringToFront()
                            pc.ShowHandles()
                        End If
                    Case increaseFontTool.Key
                        If pc.Selected Then
                            ' The font commands cast the selection to ILabelComponent, so the cast
                            ' throws for a selection that is not a component. Increase adds one
                            ' point: 10 becomes 11.
                            Dim labelComponent = DirectCast(pc.GetSelectedControl, ILabelComponent)
                            workPanel.SuspendLayout()
                            Dim newSize As Single = labelComponent.Font.Size
                            newSize += 1
                            Dim oldF As Font = labelComponent.Font
                            labelComponent.Font = New Font(oldF.FontFamily, newSize, oldF.Style)
                            CType(labelComponent, Control).Refresh()
                            workPanel.ResumeLayout(False)
                        End If
                    Case decreaseFontTool.Key
                        If pc.Selected Then
                            Dim labelComponent = DirectCast(pc.GetSelectedControl, ILabelComponent)
                            workPanel.SuspendLayout()
                            Dim newSize As Single = labelComponent.Font.Size
                            Dim oldF As Font = labelComponent.Font
                            ' Decrease stops at 1 and rounds to a whole size with Convert.ToInt32,
                            ' which rounds halves to even: 12 becomes 11, 9.5 becomes 8.5 and then
                            ' 8, and 1.5 becomes 1.
                            labelComponent.Font = New Font(oldF.FontFamily, Convert.ToInt32(If(newSize - 1 < 1, 1, newSize - 1)), oldF.Style)
                            CType(labelComponent, Control).Refresh()
                            workPanel.ResumeLayout(False)
                        End If
                    Case Else
                        'tags needed to be associated with print methods just in case the 
                        '  appearance needs to change.
                        'if the key refers to a print method then 
                        If e.Tool.Key.StartsWith("PrintMethod.", StringComparison.OrdinalIgnoreCase) AndAlso
                            DirectCast(e.Tool, StateButtonTool).Checked Then
                            ' Print method buttons are recognised by key prefix, and only a click
                            ' that leaves the button checked updates LabelPrintMethod from its
                            ' Tag.
                            LabelPrintMethod = CType(e.Tool.SharedProps.Tag, Elvetix.Labels.LabelPrintMethod)
                        End If
                End Select
            Catch ex As Exception
                Throw
            Finally
                _bIgnoreToolClick = False
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Gets a print form to print the retained label.
    ''' </summary>
    Private Sub GeneratePrintForm()
        ' do not want any maincontrol colors
        ' don not know if setting back to the control default (Control.DefaultBackColor (Detault is transparent))
        ' or even if the DefaultBackColor is the best option.
        LabelPrintForm.SetBackColorWhilePrinting(workPanel, Color.Empty)

        ' default controller
        LabelPrintForm.PrintController = New StandardPrintController()
        ' Zero margins put the label at the page origin, matching custom paper that is exactly the
        ' label size; StandardPrintController prints without a status dialog.
        LabelPrintForm.DefaultPageSettings.Margins = New Margins(0, 0, 0, 0)

        ' label controls
        For Each c As Control In _controls
            ' do not want any control colors
            ' don not know if setting back to the control default (Control.DefaultBackColor (Detault is transparent))
            ' or even if the DefaultBackColor is the best option.
            LabelPrintForm.SetBackColorWhilePrinting(c, Color.Empty)
        Next
    End Sub


    ''' <summary>
    ''' Client configuration is saved only on OK; errors from the dialog or the save are shown
    ''' through LoggingHandler.
    ''' </summary>
    Private Sub ShowLabelDesignerPreferencesDialog()
        Try

            Using dlg As New LabelDesignerPreferencesDialog
                dlg.StartPosition = FormStartPosition.CenterParent
                dlg.ApplyControlTheme()

                If dlg.ShowDialog() = DialogResult.OK Then
                    ZenneRixData.SaveClientConfig()
                End If
            End Using
        Catch ex As Exception
            LoggingHandler.DisplayAndHandleError(ex, "An error occurred trying to save your configuratin settings.")
        End Try
    End Sub

    '********************************************************************************
    ' Event handler used when the Form is closed down or the app is closed down.
    '********************************************************************************
    Private Sub IntraDesigner_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        ' Puts the cursor back in case a shape tool left the crosshair set on the panel when the
        ' form closes.
        workPanel.Cursor = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' Records the drag start; sender is workPanel, so converting the screen MousePosition gives
    ''' the same point as e.Location.
    ''' </summary>
    Private Sub workPanel_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles workPanel.MouseDown
        ' Add handling for Paint drawing
        If m_GDIDrawing Then

            ' Create a Point
            m_GDIStart = workPanel.PointToClient(New Point(Control.MousePosition.X, Control.MousePosition.Y))
        End If
    End Sub

    Private Sub workPanel_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles workPanel.MouseMove
        ' Rubber-band preview on each move with the left button down: the panel is cleared, the
        ' grid drawn again if shown, the pending shape drawn from m_GDIStart to the cursor, and
        ' the stored shapes painted again so they stay visible.
        If e.Button = Windows.Forms.MouseButtons.Left AndAlso m_GDIDrawing Then

            Using g As Graphics = workPanel.CreateGraphics()
                g.Clear(workPanel.BackColor)

                If _gridLinesImage IsNot Nothing AndAlso gridLinesToggleTool.Checked Then
                    g.DrawImageUnscaled(_gridLinesImage, 0, 0)

                End If

                Dim realTimeCurrPoint As Point = workPanel.PointToClient(New Point(Control.MousePosition.X, Control.MousePosition.Y))

                Using gdiPen As New Pen(Color.Black, ShapeWidth)
                    Select Case m_GdiShapeType
                        Case EntryType.Line
                            Dim lineGP As New System.Drawing.Drawing2D.GraphicsPath
                            lineGP.AddLine(m_GDIStart.X, m_GDIStart.Y, realTimeCurrPoint.X, realTimeCurrPoint.Y)
                            ' The preview line is dashed; the stored line is drawn solid by
                            ' ReDrawLines.
                            gdiPen.DashStyle = Drawing2D.DashStyle.Dash
                            g.DrawPath(gdiPen, lineGP)
                        Case EntryType.Rectangle
                            g.DrawRectangle(gdiPen, GetUserDrawRectangle(m_GDIStart, realTimeCurrPoint))
                        Case EntryType.Ellipse
                            If (ModifierKeys And Keys.Shift) = Keys.Shift Then
                                ' With Shift the ellipse is a circle whose diameter is the drag
                                ' distance, anchored at the start point: a drag from 10,10 to
                                ' 13,14 gives 5 and a 5 x 5 circle.
                                Dim edgeDistance As Single = CSng(Math.Sqrt((realTimeCurrPoint.X - m_GDIStart.X) ^ 2 + (realTimeCurrPoint.Y - m_GDIStart.Y) ^ 2))
                                g.DrawEllipse(gdiPen, CSng(m_GDIStart.X), CSng(m_GDIStart.Y), edgeDistance, edgeDistance)
                            Else
                                Dim enclosingRectangle As New Rectangle(m_GDIStart.X, m_GDIStart.Y, realTimeCurrPoint.X - m_GDIStart.X, realTimeCurrPoint.Y - m_GDIStart.Y)
                                g.DrawEllipse(gdiPen, enclosingRectangle)
                            End If
                    End Select
                End Using

                ReDrawLines()
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Normalises a drag so width and height are positive in any direction: start 50,40 and end
    ''' 20,70 give X 20, width 30, Y 40, height 30.
    ''' </summary>
    Private Function GetUserDrawRectangle(ptStart As Point, ptEnd As Point) As Rectangle
        Dim userRect As New Rectangle(ptStart.X, ptStart.Y, ptEnd.X - ptStart.X, ptEnd.Y - ptStart.Y)

        If userRect.Width < 0 Then
            userRect.X = ptEnd.X
            userRect.Width = -userRect.Width
        End If

        If userRect.Height < 0 Then
            userRect.Y = ptEnd.Y
            userRect.Height = -userRect.Height
        End If

        Return userRect
    End Function

    ' Provides button access to ShapeButtons
    Private Property SelectedDrawShape() As EntryType
        Get
            ' Checks line, then ellipse, then rectangle; the option set lets at most one be
            ' checked, and None means no shape. The setter ignores its value.
            If shapeLineTool.Checked Then
                Return EntryType.Line
            ElseIf shapeCircleTool.Checked Then
                Return EntryType.Ellipse
            ElseIf shapeSquareTool.Checked Then
                Return EntryType.Rectangle
            End If

            Return EntryType.None
        End Get
        Set(value As EntryType)

        End Set
    End Property

    Private Sub workPanel_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles workPanel.MouseUp
        ' On release in drawing mode the shape is normalised and appended to al_DrawingPoints,
        ' which is what keeps it; the preview itself exists only as panel pixels.
        If m_GDIDrawing Then
            ' make sure drawing doesn't get truncated by control repaints
            Using g As Graphics = workPanel.CreateGraphics()
                g.Clear(workPanel.BackColor)
            End Using

            Dim savedPointS As Point = m_GDIStart
            Dim savedPointE As Point = workPanel.PointToClient(New Point(Control.MousePosition.X, Control.MousePosition.Y))

            Select Case m_GdiShapeType
                Case EntryType.Rectangle
                    Dim userRect As Rectangle = GetUserDrawRectangle(savedPointS, savedPointE)
                    ' Rectangles are stored as top-left and bottom-right corners so ReDrawLines
                    ' gets a positive width from EndX - StartX; the drag above is stored as 20,40
                    ' to 50,70.
                    savedPointS.X = userRect.X
                    savedPointS.Y = userRect.Y
                    savedPointE.X = savedPointS.X + userRect.Width
                    savedPointE.Y = savedPointS.Y + userRect.Height
                Case EntryType.Ellipse
                    If (ModifierKeys And Keys.Shift) = Keys.Shift Then
                        ' Shift-circles store the end as the start plus the rounded drag distance
                        ' on both axes, so start 10,10 and a distance of 5 give 15,15; ellipses
                        ' drawn without Shift keep the raw end point.
                        Dim edgeDistance As Integer = CInt(Math.Sqrt((savedPointE.X - savedPointS.X) ^ 2 + (savedPointE.Y - savedPointS.Y) ^ 2))
                        savedPointE = Point.Add(savedPointS, New Size(edgeDistance, edgeDistance))
                    End If
            End Select

            ' The colour is stored by name and turned back into a Color by ReDrawLines through
            ' Color.FromName.
            al_DrawingPoints.Add(New DrawInfo(m_GdiShapeType, savedPointS.X, savedPointS.Y, savedPointE.X, savedPointE.Y, ShapeWidth, "Black"))

            ReDrawLines()
        ElseIf e.Button = MouseButtons.Right Then
            workPanelContextMenu.ClosePopup()
            workPanelContextMenu.ShowPopup(CType(sender, Control).PointToScreen(e.Location), CType(sender, Control))
            ' record the last point clicked
            lastMouseRightClick = e.Location
        End If

        ' Refresh repaints the grid and components, and workPanel_Paint then calls ReDrawLines, so
        ' a new shape appears on top of them.
        workPanel.Refresh()
    End Sub

    ''' <summary>
    ''' Light gray lines every 10 pixels, sized to the panel's client area at call time, so
    ''' ResizeWorkPanel must set the panel size first. Lines start at 9: a 400-wide panel gets
    ''' vertical lines at 9, 19 and so on up to 399, forty in all.
    ''' </summary>
    Private Function DrawGridLines() As Image
        Dim panelSize As Size = workPanel.ClientSize
        Dim gridImage As New Bitmap(panelSize.Width, panelSize.Height)
        Dim px As Integer = 10

        Using g As Graphics = Graphics.FromImage(gridImage)
            Using pGrid As New Pen(Color.FromArgb(&HEF, &HEF, &HEF), 1)
                pGrid.DashStyle = Drawing2D.DashStyle.Solid

                For x As Integer = px - 1 To panelSize.Width Step px
                    g.DrawLine(pGrid, x, 0, x, panelSize.Height)
                Next x

                For y As Integer = px - 1 To panelSize.Height Step px
                    g.DrawLine(pGrid, 0, y, panelSize.Width, y)
                Next y
            End Using
        End Using

        Return gridImage
    End Function

    ''' <summary>
    ''' Paints every stored shape straight onto the panel with a pen of its stored width and colour,
    ''' and returns True on both paths. Rectangles and ellipses take width and height as End minus
    ''' Start, which is why rectangles are normalised when stored.
    ''' </summary>
    Private Function ReDrawLines() As Boolean
        Me.workPanel.SuspendLayout()

        If (al_DrawingPoints Is Nothing) OrElse (al_DrawingPoints.Count <= 0) Then
            Me.workPanel.ResumeLayout(False)

            Return True
        End If

        Using g As Graphics = Me.workPanel.CreateGraphics()

            For Each drawInfo As DrawInfo In al_DrawingPoints
                Using paintPen As New Pen(Color.FromName(drawInfo.ColorName), drawInfo.Width)
                    Select Case drawInfo.Type
                        Case EntryType.Line
                            g.DrawLine(paintPen, drawInfo.StartX, drawInfo.StartY, drawInfo.EndX, drawInfo.EndY)
                        Case EntryType.Rectangle
                            g.DrawRectangle(paintPen, drawInfo.StartX, drawInfo.StartY, drawInfo.EndX - drawInfo.StartX, drawInfo.EndY - drawInfo.StartY)
                        Case EntryType.Ellipse
                            g.DrawEllipse(paintPen, drawInfo.StartX, drawInfo.StartY, drawInfo.EndX - drawInfo.StartX, drawInfo.EndY - drawInfo.StartY)
                    End Select
                End Using
            Next
            g.Flush()
        End Using

        Me.workPanel.ResumeLayout(False)

        Return True
    End Function

    ''' <summary>
    ''' After LabelPrintForm draws workPanel, IntraSilentDesigner.DrawPrintLines paints the stored
    ''' shapes onto the same graphics; events for other controls are ignored.
    ''' </summary>
    Private Sub LabelPrintForm_PostDraw(sender As Object, e As PostDrawEventArgs) Handles LabelPrintForm.PostDraw
        If e.Control Is workPanel Then
            IntraSilentDesigner.DrawPrintLines(e.Graphics, e.Control, al_DrawingPoints)
        End If
    End Sub

    Private Sub LabelPrintDocument_PrintPage(sender As Object, e As PrintPageEventArgs) Handles LabelPrintDocument.PrintPage
        ' The page (print preview) shows the work panel as the print form prints it: no gridlines,
        ' shapes added by LabelPrintForm_PostDraw; panel pixels are the page's hundredths of an inch.
        _bPauseDrawingGridlines = True
        ' Renders the panel at scale 1 into the page graphics; the flag is lowered right after so
        ' the screen shows the gridlines again.
        LabelPrintForm.PrintControl(e.Graphics, New Rectangle(Point.Empty, workPanel.Size), workPanel, 1.0F)
        _bPauseDrawingGridlines = False
    End Sub

    ''' <summary>
    ''' Grid first, then shapes, so the shapes sit on top of the grid; the grid is left out while a
    ''' capture or print pauses it or while the toggle is off.
    ''' </summary>
    Private Sub workPanel_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles workPanel.Paint
        If _gridLinesImage IsNot Nothing AndAlso Not _bPauseDrawingGridlines AndAlso gridLinesToggleTool.Checked Then
            e.Graphics.DrawImageUnscaled(_gridLinesImage, 0, 0)
        End If

        ReDrawLines()
    End Sub
End Class
