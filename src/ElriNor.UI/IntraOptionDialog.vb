' A preferences dialog that refuses to open unless the current principal holds the
' EditClientSettings role. It builds seven option pages and docks them, hidden, in one holder
' panel. Only the page that matches the selected tree node is shown. The constructor records which
' node to preselect, and the Load handler selects it, which raises AfterSelect to swap pages. OK
' and Apply ask every page to save its configuration and then persist the client settings. OK and
' Cancel dispose the pages before the dialog ends.
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinTree
Imports ElriNor.Core
Imports Elvetix.Contracts.Security
Public Class IntraOptionDialog
    ''' <summary>
    ''' Picks the top-level tree node that the constructor searches. System maps to Nodes(1), and
    ''' any other value, Intra or None, maps to Nodes(0).
    ''' </summary>
    Public Enum NodeSelectType
        System
        Intra
        None
    End Enum
    Dim oIntra As UI.ElvetixOptions
    Dim oLabel As UI.LabelOptions
    Dim oPostSort As PostSortOptions
    Dim oSignature As SignatureOptions
    Dim oSystem As UI.SystemOptions
    Dim oWebCamera As UI.WebCameraOptions
    Dim toDoOptionsControl As UI.ToDoOptions
    ''' <summary>
    ''' Holds the position of the requested child within its parent node, or 0 when no option key is
    ''' given. The Load handler reads it back to select the node.
    ''' </summary>
    Dim m_iSelectedNode As Integer
    Dim m_eSelectedParent As NodeSelectType
    Dim m_sSelectedOption As String
    Public Sub New(Optional ByVal nType As NodeSelectType = NodeSelectType.System, Optional ByVal spOption As String = vbNullString)

        ' The role check runs before InitializeComponent, so an unauthorized caller gets a
        ' SecurityException before any control is created.
        If (Not ZenneRixUserPrincipal.Current.IsInRole(ZenneRixAccessFunctions.EditClientSettings)) Then Throw New System.Security.SecurityException("You do not have the ability to EditClientSettings")
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.Font = GlobalLibrary.UserFont
        ' Add any initialization after the InitializeComponent() call.
        'Setup The Option Tree

        InitializeOptionPanels()
        OptionTree.ExpandAll()
        m_eSelectedParent = nType
        m_sSelectedOption = spOption
        ' The default vbNullString is Nothing, so it takes the else branch. Otherwise spOption
        ' must be a child key under the chosen parent. For example, System with "WebCam" stores
        ' that child's index under Nodes(1).
        If (Not spOption Is Nothing) AndAlso spOption.Length > 0 Then
            If nType = NodeSelectType.System Then
                m_iSelectedNode = OptionTree.Nodes(1).Nodes(spOption).Index
            Else
                m_iSelectedNode = OptionTree.Nodes(0).Nodes(spOption).Index
            End If
        Else
            m_iSelectedNode = 0
        End If
        ' This must follow InitializeComponent, because it writes to designer-created buttons and
        ' looks up tree nodes by key.
        InitResourceStrings()
    End Sub

    Private Sub InitResourceStrings()
        Me.Text = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("preferences")
        Me.ApplyButton.Text = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("button_apply")
        Me.CancelButton.Text = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("cancel")
        Me.OkButton.Text = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("ok")

        ' These node keys are the same strings that the AfterSelect handler matches to decide
        ' which page to show.
        Me.OptionTree.GetNodeByKey("IntraOpt").Text = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("intra_options")
        Me.OptionTree.GetNodeByKey("LabelDes").Text = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("label_options")
        Me.OptionTree.GetNodeByKey("PostSort").Text = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("post_submit_options")
        Me.OptionTree.GetNodeByKey("ToDo").Text = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("to_do_screen_options")
        Me.OptionTree.GetNodeByKey("SysOptions").Text = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("system_options")
        Me.OptionTree.GetNodeByKey("SigCapture").Text = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("signature_capture_options")
        Me.OptionTree.GetNodeByKey("WebCam").Text = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("web_camera_options")
    End Sub

    ''' <summary>
    ''' Every page fills the same holder area and starts hidden, so AfterSelect can reveal exactly
    ''' one. Layout stays suspended while all seven are added, which avoids a layout pass per
    ''' control.
    ''' </summary>
    Private Sub InitializeOptionPanels()
        'Setup The option panels
        Me.SuspendLayout()
        Me.HolderPanel.SuspendLayout()
        oIntra = New UI.ElvetixOptions
        oIntra.Dock = DockStyle.Fill
        oIntra.Hide()
        oLabel = New UI.LabelOptions
        oLabel.Dock = DockStyle.Fill
        oLabel.Hide()
        oPostSort = New PostSortOptions
        oPostSort.Dock = DockStyle.Fill
        oPostSort.Hide()
        toDoOptionsControl = New UI.ToDoOptions
        toDoOptionsControl.Dock = DockStyle.Fill
        toDoOptionsControl.Hide()
        oSignature = New SignatureOptions
        oSignature.Dock = DockStyle.Fill
        oSignature.Hide()
        oSystem = New UI.SystemOptions
        oSystem.Dock = DockStyle.Fill
        oSystem.Hide()
        oWebCamera = New UI.WebCameraOptions
        oWebCamera.Dock = DockStyle.Fill
        oWebCamera.Hide()
        Me.HolderPanel.Controls.Add(oIntra)
        Me.HolderPanel.Controls.Add(oLabel)
        Me.HolderPanel.Controls.Add(oPostSort)
        Me.HolderPanel.Controls.Add(toDoOptionsControl)
        Me.HolderPanel.Controls.Add(oSignature)
        Me.HolderPanel.Controls.Add(oSystem)
        Me.HolderPanel.Controls.Add(oWebCamera)
        Me.HolderPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' All seven pages save before the client config is written, so the file holds every page's
    ''' edits. Setting DialogResult then ends the modal dialog.
    ''' </summary>
    Private Sub OkButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OkButton.Click
        oIntra.SaveConfiguration()
        oLabel.SaveConfiguration()
        oPostSort.SaveConfiguration()
        toDoOptionsControl.SaveConfiguration()
        oSignature.SaveConfiguration()
        oSystem.SaveConfiguration()
        oWebCamera.SaveConfiguration()
        ZenneRixData.SaveClientConfig()
        oIntra.Dispose()
        oLabel.Dispose()
        oPostSort.Dispose()
        oSignature.Dispose()
        oSystem.Dispose()
        oWebCamera.Dispose()
        toDoOptionsControl.Dispose()
        Me.DialogResult = DialogResult.OK
    End Sub

    ''' <summary>
    ''' Nothing is saved here, so edits made since the last Apply are dropped when the pages are
    ''' disposed.
    ''' </summary>
    Private Sub CancelButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        oIntra.Dispose()
        oLabel.Dispose()
        oPostSort.Dispose()
        oSignature.Dispose()
        oSystem.Dispose()
        oWebCamera.Dispose()
        Me.Close()
    End Sub

    ''' <summary>
    ''' This saves the same pages as OK but keeps the dialog and its pages open. It persists through
    ''' GetClientSettings().Save() rather than SaveClientConfig.
    ''' </summary>
    Private Sub ApplyButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ApplyButton.Click
        oIntra.SaveConfiguration()
        oLabel.SaveConfiguration()
        oPostSort.SaveConfiguration()
        oSignature.SaveConfiguration()
        oSystem.SaveConfiguration()
        oWebCamera.SaveConfiguration()
        toDoOptionsControl.SaveConfiguration()
        ZenneRixData.GetClientSettings().Save()
    End Sub

    Private Sub IntraOptionDialog_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        OptionTree.ExpandAll()
        ' Selecting a node raises AfterSelect, which shows its page (the requested one, else Intra
        ' Options); without it, the holder would show only hidden pages.
        If (Not m_sSelectedOption Is Nothing) AndAlso m_sSelectedOption.Length > 0 Then
            ' This reuses the index stored by the constructor and applies the same parent rule:
            ' System uses Nodes(1), anything else uses Nodes(0).
            OptionTree.Nodes(If(m_eSelectedParent = NodeSelectType.System, 1, 0)).Nodes(m_iSelectedNode).Selected = True
        Else
            OptionTree.Nodes("IntraOpt").Selected = True
        End If
    End Sub

    Private Sub OptionTree_AfterSeect(sender As System.Object, e As Infragistics.Win.UltraWinTree.SelectEventArgs) Handles OptionTree.AfterSelect
        Me.SuspendLayout()
        Me.HolderPanel.SuspendLayout()
        Dim oCon As Control
        Dim sSelectedKey As String
        Try
            ' Hiding every holder child first ensures that at most one page is visible after the
            ' switch below.
            For Each oCon In Me.HolderPanel.Controls
                oCon.Hide()
            Next
            ' Only the first newly selected node decides which page is shown.
            sSelectedKey = e.NewSelections(0).Key
            Select Case sSelectedKey
                Case "SysOptions"
                    oSystem.Show()
                Case "SigCapture"
                    oSignature.Show()
                Case "WebCam"
                    oWebCamera.Show()
                ' The Printer, Connection and Reports keys show no page, so the holder stays blank
                ' for them.
                Case "Printer"
                Case "Connection"
                Case "IntraOpt"
                    oIntra.Show()
                Case "LabelDes"
                    oLabel.Show()
                Case "PostSort"
                    oPostSort.Show()
                Case "ToDo"
                    toDoOptionsControl.Show()
                Case "Reports"

            End Select
        Catch ex As Exception
            ' Any exception is logged instead of rethrown, and the layout resume calls sit outside
            ' the Try, so layout is restored either way.
            LoggingHandler.HandleError(ex)
        End Try
        Me.HolderPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

End Class
