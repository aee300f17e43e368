' Drives a search window in which each criteria tab builds its criteria control the first time it
' is shown, and the most recently shown control supplies the criteria when a search runs.
' PerformSearch checks the criteria, records it in the search history, covers the form with a
' dimmed snapshot and a progress control, and runs the query on a background thread. That thread
' marshals back to the UI thread through Invoke to open a results window or an error dialog, then
' removes the overlay. searchThread and pnlBackground double as a busy flag, so only one search
' runs at a time. Cancelling from the progress control or closing the form aborts the thread and
' closes the client connections.
Imports TalriTia.Core.Util
Imports TalriTia.Windows.Drawing
Imports Elvetix.Contracts.Data.Search
Imports ElriNor.DataModels
Imports Intra.Resources.Core

Public Class SearchDialog2

#Region "Constructors"

    Private searchOutputOptionsControl As SearchOutputOptionsControl
    Private savedSearchesControl As SavedSearchesControl = Nothing
    ''' <summary>
    ''' Last criteria control shown by the tab handler. PerformSearch reads its criteria and
    ''' validity from here, so a search uses whichever criteria tab was visited last, even while the
    ''' output or save tab is showing.
    ''' </summary>
    Private _previousSearchControl As ISearchCriteriaControl = Nothing
    Private searchThread As System.Threading.Thread
    ''' <summary>
    ''' Set on the worker thread before the query starts and passed to CancelSearch, so the
    ''' server-side search can be cancelled by the same id.
    ''' </summary>
    Private _searchId As String
    Private _dsSearchResults As DataSet
    Private pnlBackground As Panel
    Private progressControl As SearchProgressControl
    ''' <summary>
    ''' Every results window opened from this dialog, kept so FormClosing can close those still
    ''' open.
    ''' </summary>
    Private lsSearchScreens As List(Of Form) = New List(Of Form)()

    Public Sub New()
        InitializeComponent()

        Icon = Elvetix.Core.Win.UI.SharedResourceHelper.SearchButtonIcon

        Me.basicTabPage.Tab.AccessibilityObject.Name = "Basic Search"
        Me.generalTabPage.Tab.AccessibilityObject.Name = "General Search"
        Me.advancedTabPage.Tab.AccessibilityObject.Name = "Advanced Search"
        Me.outputTabPage.Tab.AccessibilityObject.Name = "Search Output"
        Me.saveTabPage.Tab.AccessibilityObject.Name = "Save or Load Search"

        UltraTabControl1.StyleSetName = "Search"
        UltraTabControl1.TabPadding = New System.Drawing.Size(20, 5)

        ' Each criteria tab's Tag holds a control Type until its first selection, when the tab
        ' handler replaces it with the created instance.
        Me.basicTabPage.Tag = GetType(UI.BasicSearchCriteriaControl)
        Me.generalTabPage.Tag = GetType(UI.GeneralSearchCriteriaControl)
        Me.advancedTabPage.Tag = GetType(UI.AdvancedSearchCriteriaControl)

        searchOutputOptionsControl = New UI.SearchOutputOptionsControl
        searchOutputOptionsControl.Visible = True
        searchOutputOptionsControl.Dock = DockStyle.Fill
        searchOutputOptionsControl.OutputsControl = Me.SearchOutputControl1
        searchOutputOptionsControl.SearchDialog = Me
        Me.pnlBottom.ClientArea.Controls.Add(searchOutputOptionsControl)

        ' Default row limit comes from client settings; the options object is shared with
        ' SearchOptionsControl1 and copied into each search's criteria.
        Me.SearchOptionsControl1.SearchOptions = New SearchOptions With
            {
                .MaxNumReturnRecords = Core.ZenneRixData.GetClientSettings().Misc.SearchDefaultNumRecords,
                .AssetSearchType = AssetSearchType.CurrentAssets
            }
        Me.SearchOptionsControl1.SearchOutputsControl = Me.SearchOutputControl1
        AddHandler Me.SearchOptionsControl1.PerformSearch, AddressOf SearchOptionsControl1_PerformSearch

        InitResourceStrings()
    End Sub

    Private Sub InitResourceStrings()
        UltraTabControl1.Tabs.Item("basic").Text = ResourceValuesContext.Instance.GetString("basic")
        UltraTabControl1.Tabs.Item("general").Text = ResourceValuesContext.Instance.GetString("general")
        UltraTabControl1.Tabs.Item("advanced").Text = ResourceValuesContext.Instance.GetString("advanced")
        UltraTabControl1.Tabs.Item("output").Text = ResourceValuesContext.Instance.GetString("output")
        UltraTabControl1.Tabs.Item("save").Text = ResourceValuesContext.Instance.GetString("save") + "/" + ResourceValuesContext.Instance.GetString("load")
        Me.Text = ResourceValuesContext.Instance.GetString("search") + "..."
    End Sub

#End Region

    Private Sub UltraTabControl1_SelectedTabChanged(sender As Object, e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles UltraTabControl1.SelectedTabChanged
        Dim scc As ISearchCriteriaControl = Nothing

        ' On the first visit the Tag is a Type: the control is created, docked, added, and written
        ' back into the Tag, so later visits take the ElseIf branch and reuse the same instance
        ' with the values it already holds.
        If TypeOf e.Tab.TabPage.Tag Is Type Then
            Dim c = CType(Activator.CreateInstance(CType(e.Tab.TabPage.Tag, Type)), Control)
            c.Dock = DockStyle.Fill
            e.Tab.TabPage.Tag = c
            e.Tab.TabPage.Controls.Add(c)

            scc = CType(c, ISearchCriteriaControl)
            Me.SearchOptionsControl1.SearchCriteriaControl = scc

            scc.OnShow()

            _previousSearchControl = scc
        ElseIf TypeOf e.Tab.TabPage.Tag Is ISearchCriteriaControl Then
            scc = CType(e.Tab.TabPage.Tag, ISearchCriteriaControl)
            Me.SearchOptionsControl1.SearchCriteriaControl = scc
            scc.OnShow()

            _previousSearchControl = scc
        End If

        ' Only criteria tabs yield scc. The output and save tabs carry no Type or control in their
        ' Tag, so for them the title falls back to the plain search text.
        If scc IsNot Nothing Then
            Me.Text = ResourceValuesContext.Instance.GetString("search") + " - " + scc.SearchType.ToString()
            Me.searchOutputOptionsControl.Visible = False
            Me.SearchOptionsControl1.Visible = True
        Else
            Me.Text = ResourceValuesContext.Instance.GetString("search")
        End If

        ' Runs after the block above, so for the output and save tabs these visibility settings
        ' override it. IsOnSearchTabPage reads the resulting visibility of SearchOptionsControl1.
        If Object.ReferenceEquals(e.Tab.TabPage, Me.outputTabPage) Then
            Me.SearchOptionsControl1.Visible = False
            Me.searchOutputOptionsControl.Visible = True
        ElseIf Object.ReferenceEquals(e.Tab.TabPage, Me.saveTabPage) Then

            ' The saved-searches control is built only once, on the first visit to the save tab,
            ' and is then kept.
            If savedSearchesControl Is Nothing Then
                savedSearchesControl = New SavedSearchesControl()
                savedSearchesControl.Dock = DockStyle.Fill
                savedSearchesControl.SearchDialog = Me

                e.Tab.TabPage.Controls.Add(savedSearchesControl)
            End If

            Me.SearchOptionsControl1.Visible = False
            Me.searchOutputOptionsControl.Visible = False
        End If
    End Sub

    Public Sub PerformSearch()
        ' A running thread or a visible overlay means a search is in progress, so repeated
        ' requests, for example from the Enter key, are ignored.
        If Me.searchThread IsNot Nothing OrElse Me.pnlBackground IsNot Nothing Then Return
        If Me._previousSearchControl.IsValidSearch(True) Then
            Dim searchCriteria = Me._previousSearchControl.Criteria
            searchCriteria.OutputFields = Me.SearchOutputControl1.OutputFields
            searchCriteria.Options = Me.SearchOptionsControl1.SearchOptions

            ' Rejects a null or empty output field list before any overlay, history entry or
            ' thread is created.
            If searchCriteria.OutputFields Is Nothing OrElse searchCriteria.OutputFields.Length <= 0 Then
                Core.MessageBoxHelper.ShowInvalidSearchMessage("You must first select at least one output field.")
                Return
            End If

            ' The overlay is built here on the UI thread, before the thread starts, so
            ' pnlBackground is already set and blocks re-entry for the whole search.
            ShowSearchProgressScreen()

            Dim args = New SearchThreadArgs() With
                       {
                       .SearchCriteria = searchCriteria
                       }

            ' add to the search history
            Dim rs = New RecentSearch(("Search on " + DateTime.Now.ToString()), searchCriteria)
            rs.RanDateTime = DateTime.Now
            SearchHistory.Instance.Add(rs)

            ' A background thread will not keep the process alive. State reaches it only through
            ' args, as Thread.Start takes a single Object.
            Me.searchThread = New System.Threading.Thread(AddressOf Me.PerformSearch_Thread)
            Me.searchThread.Name = "Search Thread"
            Me.searchThread.IsBackground = True
            Me.searchThread.Start(args)
        End If
    End Sub

    Private Sub SearchOptionsControl1_PerformSearch(sender As Object, e As EventArgs)
        PerformSearch()
    End Sub

    Private Sub PerformSearch_Thread(state As Object)
        Try
            Dim args = CType(state, SearchThreadArgs)
            ' Fields written here are shared with the UI thread: CancelSearch reads _searchId, and
            ' ShowSearchResultsDialog reads _dsSearchResults.
            _searchId = Guid.NewGuid().ToString()
            _dsSearchResults = Core.ZenneRixData.PerformSearch(args.SearchCriteria, _searchId)

            ' Invoke is synchronous, so the results window has taken the data set before the
            ' Finally block below clears _dsSearchResults.
            ShowSearchResultsDialog(_dsSearchResults, args.SearchCriteria)
        Catch abortEx As Exception When TypeOf abortEx Is Threading.ThreadAbortException OrElse TypeOf abortEx.InnerException Is Threading.ThreadAbortException ' Mono wraps the abort of a running request in a WebException
        Catch ex As Exception
            Core.LoggingHandler.HandleError(ex)
            DisplayError(ex, "An error occurred while performing a search.")
        Finally
            Me.searchThread = Nothing
            Me._dsSearchResults = Nothing
        End Try

        ' Runs after the Finally, whether the search succeeded, failed or was aborted. When it is
        ' reached, CloseSearchProgress marshals itself to the UI thread.
        CloseSearchProgress()
    End Sub

    Private Sub DisplayError(ex As Exception, msg As String)
        ' Called from the worker thread, so it re-enters itself on the UI thread. The dialog is
        ' modal to this form.
        If Me.InvokeRequired Then
            Me.Invoke(New Action(Of Exception, String)(AddressOf DisplayError), ex, msg)
            Return
        End If

        Using msgForm = New Elvetix.Core.Win.UI.Controls.ErrorMessageDialog()
            msgForm.StartPosition = FormStartPosition.CenterParent

            Elvetix.Core.Win.UI.ZenneRixUiHelper.ApplyControlTheme(msgForm)

            msgForm.Error = ex

            If ex IsNot Nothing Then
                msgForm.DetailedErrorMessage = Core.LoggingHandler.GetExceptionDetails(ex)
            End If

            msgForm.Message = msg

            msgForm.Caption = "Intra Search Error"
            msgForm.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>
    ''' Errors are swallowed because the handler runs inside the progress control's event and
    ''' cancelling is best effort.
    ''' </summary>
    Private Sub progressControl_Cancel(sender As Object, e As EventArgs)
        Try
            Me.CancelSearch()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ShowSearchProgressScreen()
        Dim img As Image = Nothing

        ' The snapshot of pnlFull is passed with 0.5 and black to SetOpacity, and the large logo
        ' is drawn onto the result at (100,20). Only the capture is disposed here; img lives on as
        ' the overlay background until CloseSearchProgress disposes it.
        Using screenImg = TalriTia.Windows.Drawing.DrawingUtils.CaptureWindowImage(Me.pnlFull)
            img = ImageHelper.SetOpacity(screenImg, 0.5F, Color.Black)
            Using g = Graphics.FromImage(img)
                g.DrawImageUnscaled(Elvetix.Core.Win.UI.SharedResourceHelper.SearchLogo_Large, New Point(100, 20))
            End Using
        End Using

        Me.pnlBackground = New Panel()
        Me.pnlBackground.BackgroundImage = img
        Me.pnlBackground.BackgroundImageLayout = ImageLayout.None
        Me.pnlBackground.Visible = False
        Me.progressControl = New SearchProgressControl()
        AddHandler progressControl.Cancel, New EventHandler(AddressOf progressControl_Cancel)
        ' Centres the progress control on the form. For example, with a client width of 800 and a
        ' control width of 300, Left = (800 - 300) \ 2 = 250.
        Me.progressControl.Left = (Me.ClientSize.Width - Me.progressControl.Width) \ 2
        Me.progressControl.Top = (Me.ClientSize.Height - Me.progressControl.Height) \ 2
        Me.pnlBackground.Controls.Add(Me.progressControl)
        Me.Controls.Add(Me.pnlBackground)
        Me.pnlBackground.BringToFront()
        Me.pnlBackground.ClientSize = Me.ClientSize
        Me.pnlBackground.Show()
    End Sub

    Private Sub CloseSearchProgress()
        Try
            If Me.pnlBackground IsNot Nothing Then
                ' Reachable from the worker thread and from CancelSearch on the UI thread. The
                ' null check comes first, so a second call after cleanup does nothing.
                If Me.InvokeRequired Then
                    Me.Invoke(New Threading.ThreadStart(AddressOf Me.CloseSearchProgress))
                    Return
                End If

                If Me.progressControl IsNot Nothing Then
                    ' A new delegate to the same method and instance matches the one added in
                    ' ShowSearchProgressScreen, so the handler is detached.
                    RemoveHandler Me.progressControl.Cancel, New EventHandler(AddressOf Me.progressControl_Cancel)
                    Me.pnlBackground.Controls.Remove(Me.progressControl)
                    Me.progressControl.Dispose()
                End If

                Dim img = Me.pnlBackground.BackgroundImage

                Me.pnlBackground.BackgroundImage = Nothing ' needs to be set to null BEFORE above variable is disposed else will throw null reference exception
                img.Dispose()
                Me.Controls.Remove(Me.pnlBackground)
                Me.pnlBackground.Dispose()
            End If
        Catch ex As Exception
        Finally
            ' Both fields are reset even if cleanup throws, so PerformSearch's busy guard is
            ' released.
            Me.progressControl = Nothing
            Me.pnlBackground = Nothing
        End Try
    End Sub

    Private Sub ShowSearchResultsDialog(dsSearchResults As DataSet, criteria As SearchCriteria)
        If Me.InvokeRequired Then
            Me.Invoke(New Action(Of DataSet, SearchCriteria)(AddressOf Me.ShowSearchResultsDialog), dsSearchResults, criteria)
            Return
        End If

        ' Uses the _dsSearchResults field rather than the parameter. No window opens when the
        ' search returned Nothing.
        If Me._dsSearchResults IsNot Nothing Then
            Dim formSearchResults = New SearchResultsDialog()

            lsSearchScreens.Add(formSearchResults)

            formSearchResults.AssignData(Me._dsSearchResults, criteria)
            formSearchResults.Show(Me)
        End If
    End Sub

    Private Sub SearchDialog2_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Stops any running search before the results windows are closed; errors are ignored
            ' so closing always continues.
            Me.CancelSearch()
        Catch ex As Exception
        End Try

        Dim f As Form

        If lsSearchScreens IsNot Nothing Then
            For Each f In lsSearchScreens
                If f IsNot Nothing AndAlso Not f.IsDisposed Then
                    f.Close()
                End If
            Next
        End If

        lsSearchScreens.Clear()
    End Sub

    Private Sub CancelSearch()
        ' Each step has its own error handling, so a failed server cancel still lets the abort,
        ' the overlay removal and the connection close run. The abort lands in the worker's
        ' ThreadAbortException filter.
        If Me.searchThread IsNot Nothing Then
            Try
                Core.ZenneRixData.CancelSearch(Me._searchId)
            Catch ex As Exception
            End Try

            Try
                Me.searchThread.Abort()
                Me.CloseSearchProgress()
            Catch ex As Exception
            End Try

            Elvetix.Wcf.Client.ZenneRixWcfClient.CloseConnections()
        End If
    End Sub

    ''' <summary>
    ''' True only while SearchOptionsControl1 is visible, which the tab handler allows for criteria
    ''' tabs alone.
    ''' </summary>
    Private ReadOnly Property IsOnSearchTabPage() As Boolean
        Get
            Return SearchOptionsControl1.Visible
        End Get
    End Property

#Region "SelectedTab"

    Private Sub SearchDialog2_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Enter AndAlso IsOnSearchTabPage Then
            PerformSearch()
        End If
    End Sub

    ''' <summary>
    ''' No member exists for the output tab. When that tab is selected the getter returns Nothing,
    ''' which converts to 0 and matches no member.
    ''' </summary>
    Public Enum SearchTabPage
        Basic = 1
        General = 2
        Advanced = 3
        SaveLoad = 100
    End Enum

    Public Property SelectedTab() As SearchTabPage
        Get
            If basicTabPage.Tab.Selected Then
                Return SearchTabPage.Basic
            End If

            If generalTabPage.Tab.Selected Then
                Return SearchTabPage.General
            End If

            If advancedTabPage.Tab.Selected Then
                Return SearchTabPage.Advanced
            End If

            If saveTabPage.Tab.Selected Then
                Return SearchTabPage.SaveLoad
            End If

            Return Nothing
        End Get
        Set(value As SearchTabPage)
            ' Values outside the listed members change nothing. Selecting a different tab raises
            ' SelectedTabChanged, which creates or attaches that tab's criteria control.
            Select Case value
                Case SearchTabPage.Basic
                    basicTabPage.Tab.Selected = True
                Case SearchTabPage.General
                    generalTabPage.Tab.Selected = True
                Case SearchTabPage.Advanced
                    advancedTabPage.Tab.Selected = True
                Case SearchTabPage.SaveLoad
                    saveTabPage.Tab.Selected = True
            End Select
        End Set
    End Property

#End Region

    Public Sub OpenSearchCriteria(searchCriteria As SearchCriteria)
        If searchCriteria Is Nothing Then
            Throw New ArgumentNullException("searchCriteria")
        End If

        ' Only Basic, General and Advanced criteria can be loaded; any other type throws before
        ' the dialog's state is touched.
        Select Case searchCriteria.Type
            Case Elvetix.Contracts.Data.Search.SearchType.Basic
                SelectedTab = SearchTabPage.Basic
            Case Elvetix.Contracts.Data.Search.SearchType.General
                SelectedTab = SearchTabPage.General
            Case Elvetix.Contracts.Data.Search.SearchType.Advanced
                SelectedTab = SearchTabPage.Advanced
            Case Else
                Throw New ArgumentException("Invalid search criteria type: " + searchCriteria.Type.ToString())
        End Select

        ' Relies on the tab selection above having made
        ' SearchOptionsControl1.SearchCriteriaControl that tab's control. Options and output
        ' fields are then replaced with those stored in the criteria.
        SearchOptionsControl1.SearchCriteriaControl.Criteria = searchCriteria
        SearchOptionsControl1.SearchOptions = searchCriteria.Options
        SearchOptionsControl1.SearchOutputsControl.OutputFields = searchCriteria.OutputFields
    End Sub

    ''' <summary>
    ''' Carries the criteria to PerformSearch_Thread through Thread.Start's single Object parameter.
    ''' </summary>
    Private Class SearchThreadArgs
        Public Property SearchCriteria() As SearchCriteria
    End Class
End Class
