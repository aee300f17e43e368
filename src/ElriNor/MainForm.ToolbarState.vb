' Rebuilds the label print menus from the label table and sets which toolbar and menu tools are
' enabled or visible for the current user and manifest mode. RefreshPrintLabelsTools deletes every
' tool whose key starts with "Label.", then creates three state buttons per label row. Each button
' is registered in the toolbar manager and then added by key to the receive, sort or to-do print
' menu. UpdateToolbarEnabledState first checks whether the layout is unlocked; if so, it disables
' the main menus and buttons and stops there. Otherwise it sets tools from role checks on the
' current principal, then from the To-Do settings and the manifest mode, and later assignments
' overwrite earlier ones for the same tool.
Imports CIZenneRixAccessFunctions = Elvetix.Contracts.Security.ZenneRixAccessFunctions
Imports CIZenneRixUserPrincipal = Elvetix.Contracts.Security.ZenneRixUserPrincipal

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
    Private Sub RefreshPrintLabelsTools()

        'Remove all print label tools from the toolbar manager.
        For i As Integer = IntraToolbarManager.Tools.Count - 1 To 0 Step -1
            ' This prefix matches the keys built below, so a rebuild starts from no label tools;
            ' any other tool whose key begins with "Label." is removed too.
            If IntraToolbarManager.Tools(i).Key.StartsWith("Label.") Then
                IntraToolbarManager.Tools.RemoveAt(i)
            End If
        Next

        Dim count As Integer = 0
        ' The three option sets are fetched by key and shared by every label button of the same
        ' kind, so at most one label of each kind is checked at a time.
        Dim receiveOptionSet As Infragistics.Win.UltraWinToolbars.OptionSet = IntraToolbarManager.OptionSets("Label.Receive.Options")
        Dim sortOptionSet As Infragistics.Win.UltraWinToolbars.OptionSet = IntraToolbarManager.OptionSets("Label.Sort.Options")
        Dim toDoOptionSet As Infragistics.Win.UltraWinToolbars.OptionSet = IntraToolbarManager.OptionSets("Label.ToDo.Options")

        'loop through the label options to create the toolbar items.
        For Each drLabel As DataRow In Core.ZenneRixData.GetLabelNames().Rows
            Dim shortDescription As String
            Dim fullDescription As String

            count += 1

            shortDescription = Convert.ToString(drLabel("Label_Name"))
            fullDescription = Convert.ToString(drLabel("Label_Description"))

            Dim labelId As Integer = Convert.ToInt32(drLabel("Label_ID"))

            Dim labelReceiveTool As New Infragistics.Win.UltraWinToolbars.StateButtonTool("Label.Receive." + labelId.ToString)
            Dim labelSortTool As New Infragistics.Win.UltraWinToolbars.StateButtonTool("Label.Sort." + labelId.ToString)
            Dim labelToDoTool As New Infragistics.Win.UltraWinToolbars.StateButtonTool("Label.ToDo." + labelId.ToString)

            labelReceiveTool.SharedProps.Caption = shortDescription
            labelReceiveTool.SharedProps.ToolTipText = fullDescription
            labelReceiveTool.SharedProps.Tag = labelId
            labelReceiveTool.OptionSet = receiveOptionSet

            labelSortTool.SharedProps.Caption = shortDescription
            labelSortTool.SharedProps.ToolTipText = fullDescription
            labelSortTool.SharedProps.Tag = labelId
            labelSortTool.OptionSet = sortOptionSet

            labelToDoTool.SharedProps.Caption = shortDescription
            labelToDoTool.SharedProps.ToolTipText = fullDescription
            labelToDoTool.SharedProps.Tag = labelId
            labelToDoTool.OptionSet = toDoOptionSet

            ' The tools are added to the manager's root collection first, because AddTool below
            ' finds the tool by key in that collection.
            IntraToolbarManager.Tools.Add(labelReceiveTool)
            IntraToolbarManager.Tools.Add(labelSortTool)
            IntraToolbarManager.Tools.Add(labelToDoTool)

            printReceiveMenuTool.Tools.AddTool(labelReceiveTool.Key)
            printSortMenuTool.Tools.AddTool(labelSortTool.Key)
            printToDoMenuTool.Tools.AddTool(labelToDoTool.Key)
        Next drLabel
    End Sub

    Private Sub UpdateToolbarEnabledState()
        ' While the layout is unlocked, all listed tools are disabled and the method returns
        ' early, so none of the role checks below can enable them again.
        If Elvetix.Core.Win.UI.ElvetixLayoutManager.ElvetixLayoutManager.IsLayoutUnlocked Then
            Me.receiveButtonTool.SharedProps.Enabled = False
            Me.sortButtonTool.SharedProps.Enabled = False
            Me.toDoButtonTool.SharedProps.Enabled = False
            Me.layoutsMenu.SharedProps.Enabled = False
            Me.searchButtonTool.SharedProps.Enabled = False
            Me.singleSortButton.SharedProps.Enabled = False
            Me.multiSortButton.SharedProps.Enabled = False
            Me._selectedLayoutTool.SharedProps.Enabled = False
            Me.fileMenu.SharedProps.Enabled = False
            Me.optionsMenu.SharedProps.Enabled = False
            Me.commandMenu.SharedProps.Enabled = False
            Me.toolsMenu.SharedProps.Enabled = False
            Me.windowMenu.SharedProps.Enabled = False
            Me.helpMenu.SharedProps.Enabled = False

            Me.printSortMenuTool.SharedProps.Enabled = False
            Me.printToDoMenuTool.SharedProps.Enabled = False
            Me.printReceiveMenuTool.SharedProps.Enabled = False
            Me.generateManifestReportMenuTool.SharedProps.Enabled = False

            Return
        End If
        ' The principal is read once into p, although some later checks call Current again.
        Dim p As CIZenneRixUserPrincipal = CIZenneRixUserPrincipal.Current

        Me.searchButtonTool.SharedProps.Enabled = p.IsInRole(CIZenneRixAccessFunctions.FindDoneContainers)

        'Check specific functions rather than file slip functions
        Me.receiveButtonTool.SharedProps.Enabled = CIZenneRixUserPrincipal.Current.IsInRole(CIZenneRixAccessFunctions.ReceiveMailToAsset)
        Me.sortButtonTool.SharedProps.Enabled = CIZenneRixUserPrincipal.Current.IsInRole(CIZenneRixAccessFunctions.DoneMailToDestination)

        ' These menus are enabled unconditionally as a baseline; layoutsMenu is then overwritten
        ' by the ManageLayouts check just below.
        Me.fileMenu.SharedProps.Enabled = True
        Me.optionsMenu.SharedProps.Enabled = True
        Me.commandMenu.SharedProps.Enabled = True
        Me.toolsMenu.SharedProps.Enabled = True
        Me.windowMenu.SharedProps.Enabled = True
        Me.layoutsMenu.SharedProps.Enabled = True
        Me.helpMenu.SharedProps.Enabled = True

        Dim hasManageLayoutAccess As Boolean = p.IsInRole(CIZenneRixAccessFunctions.ManageLayouts)
        If Me.layoutsMenu IsNot Nothing Then
            Me.layoutsMenu.SharedProps.Enabled = hasManageLayoutAccess
        End If
        Me._selectedLayoutTool.SharedProps.Enabled = hasManageLayoutAccess

        Dim hasReportAccess As Boolean = p.IsInRole(CIZenneRixAccessFunctions.RenderReports)
        generateManifestReportMenuTool.SharedProps.Enabled = hasReportAccess
        ' Tools looked up by the keys "Reports", "GalnoRel" and "ManagementConsole" must already
        ' exist in the toolbar manager.
        IntraToolbarManager.Tools("Reports").SharedProps.Enabled = hasReportAccess

        IntraToolbarManager.Tools("GalnoRel").SharedProps.Enabled = p.IsInRole(CIZenneRixAccessFunctions.DesignLabels)
        IntraToolbarManager.Tools("ManagementConsole").SharedProps.Enabled = p.IsInRole(CIZenneRixAccessFunctions.ManageUsersAndCompanyInformation)

        'Use security accessfunction instead of the enterprise setting
        If Not p.IsInRole(CIZenneRixAccessFunctions.DesignLayouts) Then
            ' Without DesignLayouts, the screen designer and every tool in the layouts menu are
            ' disabled, including tools enabled just above.
            Me.screenDesignerTool.SharedProps.Enabled = False
            For Each designerTool As Infragistics.Win.UltraWinToolbars.ToolBase In Me.layoutsMenu.Tools
                designerTool.SharedProps.Enabled = False
            Next designerTool
        End If

        ' These two are set after the loop, so if they belong to the layouts menu, their state
        ' here overrides what the loop did.
        Me._resetLayoutTool.SharedProps.Enabled = True
        Me._manageLayoutsTool.SharedProps.Enabled = p.IsInRole(CIZenneRixAccessFunctions.Administrator)

        'Enable/Disable TODO list tool.
        Me.toDoButtonTool.SharedProps.Enabled = DataModels.AssetManifest.Current.ToDos.HasLookupQuery
        ' The explanatory tooltip is only written when no lookup query exists; an enabled button
        ' keeps whatever tooltip it already had.
        If Me.toDoButtonTool.SharedProps.Enabled = False Then
            Me.toDoButtonTool.SharedProps.ToolTipText = "You must set up an Advanced Relationship with the action: 'To-Do Lookup Query Action' to use this screen"
        End If

        'Hide TODO list tool if To-Dos aren't enabled.
        If DataModels.AssetManifest.Current.ToDos.Enabled = False Then
            ' Visibility is only ever set to False here; when To-Dos are enabled, the button's
            ' current visibility is left unchanged.
            Me.toDoButtonTool.SharedProps.Visible = False
        End If

        'M66 fix to block availability of toolbar buttons which were still present.
        Me.printSortMenuTool.SharedProps.Enabled = CIZenneRixUserPrincipal.Current.IsInRole(CIZenneRixAccessFunctions.M66, CIZenneRixAccessFunctions.ManageReports)
        ' Each print menu is enabled from the same two access functions, so all three share one
        ' enabled state; the mode switch below only decides which of them is shown.
        Me.printToDoMenuTool.SharedProps.Enabled = CIZenneRixUserPrincipal.Current.IsInRole(CIZenneRixAccessFunctions.M66, CIZenneRixAccessFunctions.ManageReports)
        Me.printReceiveMenuTool.SharedProps.Enabled = CIZenneRixUserPrincipal.Current.IsInRole(CIZenneRixAccessFunctions.M66, CIZenneRixAccessFunctions.ManageReports)
        ' This repeats the RenderReports check made earlier for the same tool, so its enabled
        ' state does not change.
        Me.generateManifestReportMenuTool.SharedProps.Enabled = CIZenneRixUserPrincipal.Current.IsInRole(CIZenneRixAccessFunctions.RenderReports)

        Select Case DataModels.AssetManifest.Current.Mode
            Case Elvetix.Contracts.Data.Asset.DesktopClientProcessType.RECEIVE
                Me.printSortMenuTool.SharedProps.Visible = False
                Me.printToDoMenuTool.SharedProps.Visible = False
                Me.generateManifestReportMenuTool.SharedProps.Visible = True
                Me.printReceiveMenuTool.SharedProps.Visible = True

                Me.singleSortButton.SharedProps.Enabled = False
                Me.multiSortButton.SharedProps.Enabled = False
            Case Elvetix.Contracts.Data.Asset.DesktopClientProcessType.SORT
                Me.printSortMenuTool.SharedProps.Visible = True
                Me.printReceiveMenuTool.SharedProps.Visible = False
                Me.printToDoMenuTool.SharedProps.Visible = False

                Me.singleSortButton.SharedProps.Enabled = True
                Me.multiSortButton.SharedProps.Enabled = True

                Me.generateManifestReportMenuTool.SharedProps.Visible = True

            Case Elvetix.Contracts.Data.Asset.DesktopClientProcessType.TODO
                Me.printToDoMenuTool.SharedProps.Visible = True
                Me.printSortMenuTool.SharedProps.Visible = False
                Me.printReceiveMenuTool.SharedProps.Visible = False

                Me.singleSortButton.SharedProps.Enabled = True
                Me.multiSortButton.SharedProps.Enabled = True

                Me.generateManifestReportMenuTool.SharedProps.Visible = True
        End Select
        Return
    End Sub
#End Region

End Class
