' Shows the label list in an Infragistics grid, previews the active label, and marks the labels
' that client settings name as the default receive, sort or recipient label. LoadData must be
' called first. It reads the default ids and the label table, and binding the table makes the grid
' raise InitializeLayout and InitializeRow, which use those fields to set up columns and row
' icons. Activating a row loads the label's preview through ZenneRixData, caches it by label id
' and raises LabelSelectionChanged; double-clicking a data row raises LabelRowDoubleClicked. The
' Active* properties read the active row's Label_ID, Label_Name and Label_Description cells.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Elvetix.Core.Win.UI
Imports ElriNor.Core
Imports Elvetix.Core.Configuration.Settings
Imports Elvetix.Core.Win.UI.FontIcons


Public Class LabelSelectionControl

    ''' <summary>
    ''' Set by LoadData; when False, InitializeLayout hides row selectors, turns off row selection
    ''' and adds no Delete button column.
    ''' </summary>
    Private _bAllowDelete As Boolean
    Private _dtLabels As DataTable
    ''' <summary>
    ''' Preview images keyed by label id, filled on the first activation of each label so later
    ''' activations skip GetLabel and image loading.
    ''' </summary>
    Dim _hshLabelPreviewCache As Dictionary(Of Integer, Image)

    ''' <summary>
    ''' Default label ids from client settings, captured in LoadData; Nothing means there is no
    ''' default for that role, so InitializeRow adds no icon for it.
    ''' </summary>
    Private _receiveLabelId As Integer?
    Private _sortLabelId As Integer?
    Private _recipLabelId As Integer?

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _hshLabelPreviewCache = New Dictionary(Of Integer, Image)

        ' setup the grid
        ZenneRixUiHelper.SetupGridSharedDisplayLayout(LabelListGrid)

        ZenneRixUiHelper.ApplyControlTheme(LabelListGrid)

        Me.PreviewGroupBox.Text = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("preview")

    End Sub

    Public Property Caption As String
        Get
            Return LabelListGrid.Text
        End Get
        Set(value As String)
            LabelListGrid.Text = value
        End Set
    End Property

    ''' <summary>
    ''' The fields are assigned before DataSource because binding triggers InitializeLayout and
    ''' InitializeRow, which read _bAllowDelete, _dtLabels and the default ids; reversing the order
    ''' would leave those handlers reading stale or Nothing values.
    ''' </summary>
    Public Sub LoadData(bAllowDelete As Boolean)

        Dim currentSettings As ClientSettings = ZenneRixData.GetClientSettings()

        _receiveLabelId = currentSettings.Receive.LabelId
        _sortLabelId = currentSettings.Sort.LabelId
        _recipLabelId = currentSettings.Misc.RecipientLabelId

        _bAllowDelete = bAllowDelete
        _dtLabels = ZenneRixData.GetLabelNames()
        LabelListGrid.DataSource = _dtLabels

        ' The last column is stretched to fill the grid only in read-only mode; with delete
        ' enabled, the last column is the fixed-width button column.
        If Not _bAllowDelete Then
            LabelListGrid.DisplayLayout.AutoFitStyle = AutoFitStyle.ExtendLastColumn
        End If

    End Sub

    Private Sub LabelListGrid_DoubleClickRow(sender As Object, e As DoubleClickRowEventArgs) Handles LabelListGrid.DoubleClickRow

        ' we only care if double click on a data row
        If e.Row.IsDataRow Then
            RaiseEvent LabelRowDoubleClicked(Me, EventArgs.Empty)
        End If

    End Sub

    ''' <summary>
    ''' Column names come from _dtLabels, so this needs LoadData to have set the table first.
    ''' columnIndex counts the columns placed so far: Name and Description bring it to 2, which
    ''' becomes the Delete column's visible position.
    ''' </summary>
    Private Sub LabelListGrid_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles LabelListGrid.InitializeLayout

        e.Layout.Override.HeaderClickAction = HeaderClickAction.SortMulti

        ' row selection style
        e.Layout.Override.SelectTypeCol = SelectType.None
        e.Layout.Override.RowSizing = RowSizing.Fixed
        e.Layout.Override.CellClickAction = CellClickAction.RowSelect
        If Not _bAllowDelete Then
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.SelectTypeRow = SelectType.None
        End If

        Dim columnIndex As Integer = 0

        ' name column
        Dim band As UltraGridBand = e.Layout.Bands(0)

        Dim column As UltraGridColumn = Nothing
        column = band.Columns(_dtLabels.Columns("Label_Name").ColumnName)
        column.Hidden = False
        column.Header.Caption = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("Name")
        columnIndex += 1

        column = band.Columns(_dtLabels.Columns("Label_Description").ColumnName)
        column.Header.Caption = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("description")
        column.Hidden = False
        columnIndex += 1

        If _bAllowDelete Then
            ' delete column
            If band.Columns.Exists("Delete") = False Then
                column = band.Columns.Add("Delete")
            Else
                column = band.Columns("Delete")
            End If
            column.Style = ColumnStyle.Button
            column.ButtonDisplayStyle = ButtonDisplayStyle.Always
            column.CellButtonAppearance.Image = IconFontHelper.CreateImage2("{fal-times}", 16, 16, ThemeIcons.DeleteItemColor, Color.Transparent)
            column.CellButtonAppearance.ImageVAlign = VAlign.Middle
            column.CellButtonAppearance.ImageHAlign = HAlign.Center
            ' Equal width, minimum and maximum pin the button column at 22 pixels, including
            ' through the auto-resize at the end of this method.
            column.Width = 22
            column.MaxWidth = column.Width
            column.MinWidth = column.Width
            column.Header.VisiblePosition = columnIndex
            column.Header.Caption = ""
            column.Hidden = False
            columnIndex += 1
        End If

        band.PerformAutoResizeColumns(False, PerformAutoSizeType.VisibleRows)

    End Sub

    ''' <summary>
    ''' With no active row the preview is cleared and the method returns before raising
    ''' LabelSelectionChanged. Otherwise the preview comes from the cache or from the loaded
    ''' record's Data. If GetLabel returns Nothing, nothing is cached, so the next activation
    ''' queries again; the event is still raised in that case.
    ''' </summary>
    Private Sub LabelListGrid_AfterRowActivate(sender As Object, e As EventArgs) Handles LabelListGrid.AfterRowActivate

        Dim labelId As Integer? = ActiveLabelId()

        If labelId Is Nothing Then
            LabelPreviewBox.Image = Nothing
            Exit Sub
        Else
            ' check the cache for this preview
            If _hshLabelPreviewCache.ContainsKey(labelId.Value) Then
                LabelPreviewBox.Image = _hshLabelPreviewCache(labelId.Value)
            Else
                ' load the record
                Dim record As Elvetix.Contracts.Data.Labels.LabelRecord = ZenneRixData.GetLabel(labelId.Value)

                Dim preview As Image = Nothing

                If Not record Is Nothing Then
                    preview = Elvetix.Labels.FileUtilities.FileUtilities.LoadPreviewImage(record.Data)

                    ' update the preview image
                    LabelPreviewBox.Image = preview

                    ' cache the preview
                    _hshLabelPreviewCache.Add(labelId.Value, preview)
                End If

            End If
        End If

        ' notify of the label selection change
        OnLabelSelectionChanged()

    End Sub


    Protected Sub OnLabelSelectionChanged()
        RaiseEvent LabelSelectionChanged(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Built from the grid cells alone: only Id, Name and Description are set here, unlike the
    ''' record that AfterRowActivate loads through GetLabel.
    ''' </summary>
    Public ReadOnly Property ActiveLabelRecord() As Elvetix.Contracts.Data.Labels.LabelRecord

        Get

            Dim labelId As Integer? = ActiveLabelId()

            If labelId Is Nothing Then
                Return Nothing
            Else
                Dim record As New Elvetix.Contracts.Data.Labels.LabelRecord
                record.Id = labelId.Value
                record.Name = ActiveLabelName()
                record.Description = ActiveLabelDescription
                Return record
            End If

        End Get

    End Property

    ''' <summary>
    ''' Reads Label_ID from the active row. Setting Nothing clears the active row. Setting an id
    ''' scans the top-level rows, then selects and activates the first data row with that id; when
    ''' no row matches, the selection is left unchanged.
    ''' </summary>
    Public Property ActiveLabelId() As Integer?
        Get
            If LabelListGrid.ActiveRow Is Nothing Then
                Return Nothing
            Else
                Return Convert.ToInt32(LabelListGrid.ActiveRow.GetCellValue("Label_ID"))
            End If
        End Get
        Set(value As Integer?)

            If value Is Nothing Then
                LabelListGrid.ActiveRow = Nothing
            Else

                Dim row As UltraGridRow
                For Each row In LabelListGrid.Rows
                    If row.IsDataRow Then
                        If Convert.ToInt32(row.GetCellValue("Label_ID")) = value.Value Then
                            LabelListGrid.Selected.Rows.Clear()
                            row.Selected = True
                            LabelListGrid.ActiveRow = row
                            Exit For
                        End If
                    End If
                Next

            End If

        End Set
    End Property

    Public ReadOnly Property ActiveLabelName() As String
        Get
            If LabelListGrid.ActiveRow Is Nothing Then
                Return Nothing
            Else
                Return Convert.ToString(LabelListGrid.ActiveRow.GetCellValue("Label_Name"))
            End If
        End Get
    End Property

    Public ReadOnly Property ActiveLabelDescription() As String
        Get
            If LabelListGrid.ActiveRow Is Nothing Then
                Return Nothing
            Else
                Return Convert.ToString(LabelListGrid.ActiveRow.GetCellValue("Label_Description"))
            End If
        End Get
    End Property

    ''' <summary>
    ''' Runs per row. Each default role matching this row's id adds an icon and a word, in the order
    ''' Receive, Sort, Recipient. The words are joined into the tooltip: three matches give "This is
    ''' the default Receive, Sort and Recipient label." and two give "Receive and Sort". With no
    ''' match, both the tooltip and the combined image are Nothing.
    ''' </summary>
    Private Sub LabelListGrid_InitializeRow(sender As Object, e As InitializeRowEventArgs) Handles LabelListGrid.InitializeRow

        Dim labelId As Integer = Convert.ToInt32(e.Row.GetCellValue("Label_ID"))

        Dim images As New List(Of Image)
        Dim tooltipBaseStrs As New List(Of String)

        If _receiveLabelId.HasValue AndAlso _receiveLabelId.Value = labelId Then
            images.Add(SharedResourceHelper.ReceiveButton_Small)
            tooltipBaseStrs.Add("Receive")
        End If

        If _sortLabelId.HasValue AndAlso _sortLabelId.Value = labelId Then
            images.Add(SharedResourceHelper.SortButton_Small)
            tooltipBaseStrs.Add("Sort")
        End If

        If _recipLabelId.HasValue AndAlso _recipLabelId.Value = labelId Then
            images.Add(SharedResourceHelper.ZenneRixRecipientButton_Small)
            tooltipBaseStrs.Add("Recipient")
        End If

        Dim tooltipStr As String = Nothing
        If tooltipBaseStrs.Count > 0 Then
            tooltipStr = "This is the default {0} label."
            Dim appliesToStr As String = Nothing
            appliesToStr = tooltipBaseStrs(0)
            For i As Integer = 1 To tooltipBaseStrs.Count - 1
                If i = tooltipBaseStrs.Count - 1 Then
                    appliesToStr = appliesToStr & " and " & tooltipBaseStrs(i)
                Else
                    appliesToStr = appliesToStr & ", " & tooltipBaseStrs(i)
                End If
            Next
            tooltipStr = String.Format(tooltipStr, appliesToStr)
        End If

        ' The previous cell image is disposed only after the new one is assigned, so repeated
        ' initialization of the same row does not keep old combined bitmaps alive.
        Dim img As Image = CombineImages(2, images.ToArray)
        Dim cell As UltraGridCell = e.Row.Cells("Label_Name")
        cell.ToolTipText = tooltipStr
        Dim oldImg As Image = TryCast(cell.Appearance.Image, Image)
        cell.Appearance.Image = img
        If oldImg IsNot Nothing Then oldImg.Dispose()

        For Each rowImage As Image In images
            rowImage.Dispose()
        Next

    End Sub

    ' Combine two or several images into one
    ' and return a pointer to the newly create image
    ' When you create a new Bitmap object you 
    ' will need to call the Dispose method when you
    '  no longer need the image or the image 
    'will become a large memory leak
    Private Shared Function CombineImages(ByVal gap As Integer, _
    ByVal ParamArray bitmaps() As Image) As Image
        ' Check the array.
        If bitmaps Is Nothing Then Return Nothing
        ' Zero images give Nothing. A single image is returned as a clone, so a non-Nothing result
        ' is always a new image the caller can dispose independently of its inputs.
        If bitmaps.Length <= 0 Then Return Nothing

        ' If just one return a copy of it
        If bitmaps.Length = 1 Then Return CType(bitmaps(0).Clone(), Image)

        ' Find the total width and maximum height.
        Dim total_wid As Integer = 0
        ' Each image adds its width plus the gap, and the extra trailing gap is removed after the
        ' loop. For example, two 16x16 icons with gap 2 give (16+2)+(16+2)-2 = 34 pixels wide and
        ' 16 high.
        Dim max_hgt As Integer = 0
        For Each bm As Image In bitmaps
            total_wid += bm.Width + gap
            If max_hgt < bm.Height Then max_hgt = bm.Height
        Next
        total_wid -= gap

        ' Make the result bitmap.
        Dim result_bm As New Bitmap(total_wid, max_hgt)

        ' Draw the bitmaps.
        Using gr As Graphics = Graphics.FromImage(result_bm)
            ' Images are drawn left to right and top-aligned, each starting after the previous
            ' image's width plus the gap; in the 34-pixel example they start at x = 0 and x = 18.
            ' Shorter images leave transparent space below them.
            Dim x As Integer = 0
            For Each bm As Image In bitmaps
                gr.DrawImage(bm, x, 0, bm.Width, bm.Height)
                x += bm.Width + gap
            Next bm
        End Using

        ' Return the result.
        Return result_bm
    End Function

    ''' <summary>
    ''' LabelSelectionChanged is raised after an activated row's preview is updated;
    ''' LabelRowDoubleClicked is raised only for double-clicks on data rows.
    ''' </summary>
    Public Event LabelSelectionChanged As EventHandler
    Public Event LabelRowDoubleClicked As EventHandler

End Class
