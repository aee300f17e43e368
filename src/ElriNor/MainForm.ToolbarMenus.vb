' Builds the main form's docked main panel and keeps the Infragistics toolbar menus in step with
' client settings, available windows, installed printers and stored screen layouts.
' IntraToolbarManager_BeforeToolDropdown is the hub: just before a menu opens, it routes on the
' tool's key to code that rebuilds that menu or re-checks its StateButtonTools. Tools created at
' run time are first registered on IntraToolbarManager, removing any older tool with the same key,
' and only then placed on a menu by key. Check states changed from code are wrapped in
' BeginIgnoreToolClick/EndIgnoreToolClick, a nesting counter read through IgnoreToolClick.
Imports ElriNor.DataModels
Imports ElriNor.Core
Imports ElriNor.UI
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.Misc

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Created in AddMainPanel; until then it is Nothing, which UpdateSpeedConsoleWindowMenuState
    ''' treats as no windows being available.
    ''' </summary>
    Friend WithEvents IntraMainPanel As UI.MainPanel

    ''' <summary>
    ''' Gets the form's client area panel, which customer forms will be docked/added to.
    ''' </summary>
    Public ReadOnly Property FormClientAreaPanel As UltraPanel
        Get
            Return Me.pnlMainFormClientArea
        End Get
    End Property

    ''' <summary>
    ''' Creates the main panel and fills MainForm_Fill_Panel with it, with layout suspended on both
    ''' the form and the fill panel so docking is computed once at the end. ElvetixMainPanel is set
    ''' to the same instance, so both fields refer to one panel.
    ''' </summary>
    Private Sub AddMainPanel()
        Me.SuspendLayout()
        Me.MainForm_Fill_Panel.SuspendLayout()
        Me.IntraMainPanel = New MainPanel()
        Me.ElvetixMainPanel = Me.IntraMainPanel
        Me.IntraMainPanel.Location = New System.Drawing.Point(0, 0)
        Me.IntraMainPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainForm_Fill_Panel.Controls.Add(IntraMainPanel)
        Me.MainForm_Fill_Panel.ResumeLayout(False)
        Me.MainForm_Fill_Panel.PerformLayout()
        Me.KeyPreview = True   ' handle form level VK keyboard events before the main panel gets to them
        Me.ResumeLayout(True)
    End Sub

#Region "Toolbar  Menus"
    ''' <summary>
    ''' Ticks each Window menu item whose flag is fully contained in the panel's available windows.
    ''' The Begin/End pair keeps IgnoreToolClick true while Checked is set from code.
    ''' </summary>
    Private Sub UpdateSpeedConsoleWindowMenuState()
        Try
            BeginIgnoreToolClick()
            Dim avail = If(IntraMainPanel IsNot Nothing, IntraMainPanel.AvailableWindows, SpeedConsoleWindows.None)
            For Each windowTool As StateButtonTool In windowMenu.Tools
                Dim wtype = DirectCast((windowTool).SharedProps.Tag, SpeedConsoleWindows)
                ' A flag test: with avail = 5 (bits 1 and 4), a tool tagged 4 gives 5 And 4 = 4
                ' and is checked, while a tool tagged 2 gives 0 and is unchecked.
                If (avail And wtype) = wtype Then
                    windowTool.Checked = True
                Else
                    windowTool.Checked = False
                End If
            Next
        Catch ex As Exception

        Finally
            EndIgnoreToolClick()
        End Try
    End Sub

    ''' <summary>
    ''' Update the display of the current layout on the Screen Layout Select menu tool.
    ''' </summary>
    Private Sub UpdateScreenLayoutSelectionToolView()
        ' Users without the ManageLayouts role never see the tool, and the return leaves its item
        ' list untouched.
        If Not Elvetix.Contracts.Security.ZenneRixUserPrincipal.Current.IsInRole(Elvetix.Contracts.Security.ZenneRixAccessFunctions.ManageLayouts) Then
            Me._selectedLayoutTool.SharedProps.Visible = False
            Return
        End If

        ' Clear the menu every time we update.
        _selectedLayoutTool.Tools.Clear()
        ' The result is keyed by layout id with the layout name as value; the current screen mode
        ' decides which layout type is listed.
        Dim screenLayouts = ZenneRixData.GetScreenLayoutNames(UI.ScreenLayoutHelper.ConvertToLayoutType(AssetManifest.Current.Mode))
        If screenLayouts Is Nothing OrElse screenLayouts.Count <= 0 Then
            ' Hide the tool if no screen layouts exist.
            Me._selectedLayoutTool.SharedProps.Visible = False
            Return
        End If

        ' From here the caption reads "layout: <name>" for an active id present in the list, and
        ' "layout: default" when no id is active or the id is not listed.
        Me._selectedLayoutTool.SharedProps.Visible = True
        Dim activeScreenLayoutId = ScreenLayoutHelper.GetActiveScreenLayoutId()
        If Not activeScreenLayoutId.HasValue OrElse Not screenLayouts.ContainsKey(activeScreenLayoutId.Value) Then
            ' Layout has been deleted, don't display a name.
            Me._selectedLayoutTool.SharedProps.Caption = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("layout") & ": " & Intra.Resources.Core.ResourceValuesContext.Instance.GetString("default")
        ElseIf screenLayouts.ContainsKey(activeScreenLayoutId.Value) Then
            Me._selectedLayoutTool.SharedProps.Caption = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("layout") & ": " & screenLayouts(activeScreenLayoutId.Value)
        Else
            Me._selectedLayoutTool.SharedProps.Caption = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("layout") & ": <" & Intra.Resources.Core.ResourceValuesContext.Instance.GetString("unknown") & ">"
        End If
    End Sub

    ''' <summary>
    ''' Removing an existing tool first lets callers add a fresh tool under the same key each time a
    ''' menu is rebuilt.
    ''' </summary>
    Private Sub RemoveToolByKey(key As String)
        If IntraToolbarManager.Tools.Exists(key) Then
            IntraToolbarManager.Tools.Remove(IntraToolbarManager.Tools(key))
        End If
    End Sub

    ''' <summary>
    ''' Update the list of screen layouts in the the Layout Select menu tool, before opening the drop down.
    ''' </summary>
    Private Sub UpdateScreenSelectToolViewForDropdown()
        ' Fetches the shared option set, or creates it and reads it back through the value Add
        ' returns. Because the layout buttons share this set, checking one unchecks the rest.
        Dim layoutOptions As OptionSet
        If IntraToolbarManager.OptionSets.Exists("ScreenLayoutOptions") Then
            layoutOptions = IntraToolbarManager.OptionSets("ScreenLayoutOptions")
        Else
            layoutOptions = IntraToolbarManager.OptionSets(IntraToolbarManager.OptionSets.Add(False, "ScreenLayoutOptions"))
        End If

        ' Both lists are cleared so that opening the drop-down repeatedly does not pile up
        ' duplicate entries.
        layoutOptions.Tools.Clear()
        _selectedLayoutTool.Tools.Clear()

        ' The reset tool comes first, and the default entry below starts a new group.
        Me._selectedLayoutTool.Tools.AddTool(Me._resetLayoutTool.Key).InstanceProps.IsFirstInGroup = True
        Dim screenLayouts = ZenneRixData.GetScreenLayoutNames(UI.ScreenLayoutHelper.ConvertToLayoutType(AssetManifest.Current.Mode))
        ' The default entry is the only one with a Nothing Tag; each layout entry carries its
        ' Integer id as Tag and a key built from it, so id 7 gives "ScreenLayout.7".
        Dim stb = New StateButtonTool("ScreenLayout.Default")
        stb.SharedProps.Caption = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("default")
        stb.SharedProps.Tag = Nothing
        stb.OptionSet = layoutOptions
        RemoveToolByKey(stb.Key)
        Me.IntraToolbarManager.Tools.Add(stb)
        Me._selectedLayoutTool.Tools.AddTool(stb.Key).InstanceProps.IsFirstInGroup = True

        For Each kvp In screenLayouts
            stb = New StateButtonTool("ScreenLayout." & kvp.Key.ToString())
            stb.SharedProps.Tag = kvp.Key
            stb.OptionSet = layoutOptions
            stb.SharedProps.Caption = kvp.Value
            RemoveToolByKey(stb.Key)
            Me.IntraToolbarManager.Tools.Add(stb)
            Me._selectedLayoutTool.Tools.AddTool(stb.Key)
        Next

        ' The default button was the first tool added to the set after it was cleared, which is
        ' why index 0 below is the default entry.
        layoutOptions = IntraToolbarManager.OptionSets("ScreenLayoutOptions")
        Dim activeScreenLayoutId = ScreenLayoutHelper.GetActiveScreenLayoutId()
        Try
            BeginIgnoreToolClick()
            ' When no layout is active, or the active id is not in the list, the default entry is
            ' checked; otherwise the loop checks the first tool whose Integer Tag equals the
            ' active id.
            If Not activeScreenLayoutId.HasValue OrElse Not screenLayouts.ContainsKey(activeScreenLayoutId.Value) Then
                ' Layout has been deleted, select the default item in the options set.
                DirectCast(layoutOptions.Tools(0), StateButtonTool).Checked = True
            Else
                For Each tool As ToolBase In layoutOptions.Tools
                    If tool.SharedProps.Tag Is Nothing AndAlso Not activeScreenLayoutId.HasValue Then
                        DirectCast(tool, StateButtonTool).Checked = True
                        Exit For
                    ElseIf tool.SharedProps.Tag IsNot Nothing AndAlso activeScreenLayoutId.HasValue AndAlso DirectCast(tool.SharedProps.Tag, Integer) = activeScreenLayoutId.Value Then
                        DirectCast(tool, StateButtonTool).Checked = True
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            ' Failures are reported to the user, and the Finally block still releases the ignore
            ' counter.
            LoggingHandler.DisplayAndHandleError(ex, "An error occurred updating the active layout state.")
        Finally
            EndIgnoreToolClick()
        End Try
    End Sub
#End Region

#Region "Toolbar Event Handlers"
    Private Sub IntraToolbarManager_AfterComponentReset(sender As Object, e As EventArgs) Handles IntraToolbarManager.AfterComponentReset

    End Sub

    ''' <summary>
    ''' Refreshes a menu's state each time it is about to open, so it reflects settings changed
    ''' since it was last shown.
    ''' </summary>
    Private Sub IntraToolbarManager_BeforeToolDropdown(sender As Object, e As BeforeToolDropdownEventArgs) Handles IntraToolbarManager.BeforeToolDropdown
        Select Case e.Tool.Key

            Case "WindowMenu"
                UpdateSpeedConsoleWindowMenuState()

            ' Receive, sort and to-do label menus follow the same pattern: the edit item is
            ' enabled only when a label id is set, and the tool whose Integer Tag equals that id
            ' is checked.
            Case printReceiveMenuTool.Key
                Dim labelId = ZenneRixData.GetClientSettings().Receive.LabelId
                editReceiveLabel.SharedProps.Enabled = labelId.HasValue
                If labelId.HasValue Then
                    For Each tool As ToolBase In printReceiveMenuTool.Tools
                        If TypeOf tool.SharedProps.Tag Is Integer AndAlso DirectCast(tool.SharedProps.Tag, Integer) = labelId.Value Then
                            DirectCast(tool, StateButtonTool).Checked = True
                        End If
                    Next
                End If

            Case printSortMenuTool.Key
                Dim labelId = ZenneRixData.GetClientSettings().Sort.LabelId
                editSortLabel.SharedProps.Enabled = labelId.HasValue
                If labelId.HasValue Then
                    For Each tool As ToolBase In printSortMenuTool.Tools
                        If TypeOf tool.SharedProps.Tag Is Integer AndAlso DirectCast(tool.SharedProps.Tag, Integer) = labelId.Value Then
                            DirectCast(tool, StateButtonTool).Checked = True
                        End If
                    Next
                End If

            Case printToDoMenuTool.Key
                Dim labelId = ZenneRixData.GetClientSettings().ToDo.LabelId
                editToDoLabel.SharedProps.Enabled = labelId.HasValue
                If labelId.HasValue Then
                    For Each tool As ToolBase In printToDoMenuTool.Tools
                        If TypeOf tool.SharedProps.Tag Is Integer AndAlso DirectCast(tool.SharedProps.Tag, Integer) = labelId.Value Then
                            DirectCast(tool, StateButtonTool).Checked = True
                        End If
                    Next
                End If

            Case generateManifestReportMenuTool.Key ' Update all this new stuff to the generate manifest report menu.
                Dim alternateReportId = ZenneRixData.GetClientSettingsPerScreen(AssetManifest.Current.Mode()).AlternateManifestReportId
                ' Only tools keyed with the "ManifestReportTool." prefix are considered. A Nothing
                ' Tag matches when no alternate report is set; otherwise the Integer Tag must
                ' equal the alternate id. The first match is checked and the loop stops.
                For Each tool As ToolBase In CType(e.Tool, Infragistics.Win.UltraWinToolbars.PopupMenuTool).Tools

                    If Not tool.Key.StartsWith("ManifestReportTool.") Then Continue For
                    If (tool.SharedProps.Tag Is Nothing AndAlso Not alternateReportId.HasValue) OrElse
                       (alternateReportId.HasValue AndAlso TypeOf tool.SharedProps.Tag Is Integer AndAlso DirectCast(tool.SharedProps.Tag, Integer) = alternateReportId.Value) Then
                        DirectCast(tool, Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked = True
                        Exit For
                    End If
                Next

            Case TOOL_MANIFEST_REPORT_EXPORT_FORMAT

                ' Get the menu that was clicked.
                Dim menu As PopupMenuTool = CType(e.Tool, PopupMenuTool)

                ' Get the report export format setting.
                Dim reportExportFormatSettings As Integer = ZenneRixData.GetClientSettingsPerScreen(AssetManifest.Current.Mode).ManifestReportFormat

                ' Iterate though all the menu items under the export report menu.
                For Each item As ToolBase In menu.Tools

                    ' Convert.ToInt32 turns a Nothing Tag into 0, so an untagged item matches a
                    ' stored format of 0.
                    Dim exportReportType As Integer = Convert.ToInt32((item).SharedProps.Tag)

                    If reportExportFormatSettings = exportReportType Then
                        DirectCast(item, Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked = True
                        Exit For
                    End If
                Next

            ' Each printer menu is rebuilt from the installed printers on every opening, with the
            ' saved printer name passed in for preselection.
            Case receiveLabelPrinters.Key
                AddPrinterTools(Me.receiveLabelPrinters, Core.ZenneRixData.GetClientSettings.Receive.LabelPrinter)

            Case sortLabelPrinters.Key
                AddPrinterTools(Me.sortLabelPrinters, Core.ZenneRixData.GetClientSettings.Sort.LabelPrinter)

            Case toDoLabelPrinters.Key
                AddPrinterTools(Me.toDoLabelPrinters, Core.ZenneRixData.GetClientSettings.ToDo.LabelPrinter)

            Case _printPreviousLabelsPopupMenu.Key
                ' The caption appends the length of the previous manifest, so a length of 3 reads
                ' as the localized text followed by " (3)".
                Dim lastManifest = AssetManifest.Current.GetPreviousManifest(AssetManifest.Current.Mode())
                _printPreviousManifestTool.SharedProps.Caption = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("print_previous_manifest") & " (" & lastManifest.Length.ToString() & ")"

            Case Me._selectedLayoutTool.Key
                UpdateScreenSelectToolViewForDropdown()

            Case Me.optionsMenu.Key
                ' Reloaded from settings each time, so the check mark follows the stored
                ' full-screen flag.
                Me.toggleFullScreenModeTool.Checked = ZenneRixData.GetClientSettings().Main.FullScreenModeEnabled
        End Select
    End Sub

    ''' <summary>
    ''' Adds printer state buttons to the provided printerMenu.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub AddPrinterTools(ByVal menu As Infragistics.Win.UltraWinToolbars.PopupMenuTool, ByVal selectedPrinter As String)

        ' Rebuilds the menu as an optional "Default (name)" entry keyed "LP." followed by one
        ' entry per installed printer keyed "LP.1", "LP.2" and so on. The entry whose name equals
        ' the saved printer is checked, and the default entry is checked when the saved name is
        ' not a valid printer.
        Try
            BeginIgnoreToolClick()
            ' A new PrinterSettings starts on the system default printer, so IsDefaultPrinter and
            ' PrinterName below describe that printer.
            Dim ps As New System.Drawing.Printing.PrinterSettings()

            menu.Tools.Clear()
            Dim stb As StateButtonTool = Nothing
            Dim inst As String = "LP"

            If ps.IsDefaultPrinter Then
                stb = New StateButtonTool(inst & ".")
                stb.SharedProps.Caption = "Default (" & ps.PrinterName & ")"
                stb.SharedProps.Tag = ""
                If IntraToolbarManager.Tools.Exists(stb.Key) Then
                    IntraToolbarManager.Tools.Remove(IntraToolbarManager.Tools(stb.Key))
                End If
                IntraToolbarManager.Tools.Add(stb)
                menu.Tools.AddTool(stb.Key)
            End If

            ' If the old default printer is not present, choose the windows default printer
            ps.PrinterName = selectedPrinter
            ' The assignment above points ps at the saved printer; when it is not valid (for
            ' example, it has been uninstalled), the default entry, if created, is checked
            ' instead.
            If Not ps.IsValid AndAlso stb IsNot Nothing Then
                stb.Checked = True
            End If

            Dim i As Integer = 0

            ' Numbering restarts at 1 on each rebuild, so keys are reused and the older tool with
            ' each key is removed first. Caption and Tag both hold the printer name.
            For Each printer As String In System.Drawing.Printing.PrinterSettings.InstalledPrinters
                i += 1
                Dim key As String = inst & "." & i.ToString()
                If IntraToolbarManager.Tools.Exists(key) Then
                    IntraToolbarManager.Tools.Remove(IntraToolbarManager.Tools(key))
                End If
                stb = New StateButtonTool(key)
                stb.SharedProps.Caption = printer
                stb.SharedProps.Tag = printer

                ' String.Equals compares ordinally and is case-sensitive, so the saved name must
                ' match the installed name exactly.
                If String.Equals(printer, selectedPrinter) Then
                    stb.Checked = True
                End If
                ' Add the new state button tool to the toolbar manager.
                IntraToolbarManager.Tools.Add(stb)
                ' Add a state button tool to the menu object.
                Dim popupTool As ToolBase = menu.Tools.AddTool(stb.Key)
                ' The first printer starts a new group, visually separating the printer list from
                ' the default entry.
                If i = 1 Then popupTool.InstanceProps.IsFirstInGroup = True
            Next ' printer
        Catch ex As Exception
            LoggingHandler.DisplayAndHandleError(ex, Me, "An error occurred enumerating your installed printers", "Error")
        Finally
            EndIgnoreToolClick()
        End Try

    End Sub

    ''' <summary>
    ''' The counter lets Begin/End pairs nest: after two Begins and one End, IgnoreToolClick is
    ''' still true until the second End runs.
    ''' </summary>
    Private Sub BeginIgnoreToolClick()
        _ignoreToolClickCount += 1
    End Sub
    Private Sub EndIgnoreToolClick()
        _ignoreToolClickCount -= 1
        ' Clamping at zero means an extra End leaves the counter at zero instead of negative, so
        ' the next Begin still sets IgnoreToolClick.
        If _ignoreToolClickCount < 0 Then _ignoreToolClickCount = 0
    End Sub

    Private ReadOnly Property IgnoreToolClick As Boolean
        Get
            Return _ignoreToolClickCount > 0
        End Get
    End Property

    Private Sub IntraToolbarManager_GalleryToolActiveItemChange(sender As Object, e As GalleryToolItemEventArgs) Handles IntraToolbarManager.GalleryToolActiveItemChange
    End Sub
#End Region

End Class
