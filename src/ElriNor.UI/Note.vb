' Builds a vertical stack of history controls, one for each enabled history variable, inside
' MainPanel. Each control is keyed by its variable Id in a dictionary and registered with the
' focus processor and the layout manager. The constructor runs InitHistoryControls, so the
' dictionary exists before AssignData pushes manifest data into it by Id or FocusInputControl
' forwards focus through it.
Imports ElriNor.Core

Partial Public Class Note

#Region "Constructor"

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Font = GlobalLibrary.UserFont()
        Me.InitHistoryControls()

    End Sub

#End Region

#Region "Member Variables"

    'History Controls
    Private hshHistoryControls As Dictionary(Of Integer, HistoryControl)
    ''' <summary>
    ''' Running y offset for the next control; after initialisation it equals the summed heights of
    ''' the stacked controls.
    ''' </summary>
    Private i_lastCtrlPos As Integer = 0
    Private numControls As Integer = 0

#End Region

#Region "Methods"

    Public Sub InitHistoryControls()

        Try

            ' Layout stays suspended while controls are added, and ResumeLayout sits after the Try
            ' so layout resumes even when building fails part way.
            Me.SuspendLayout()

            ''history vars
            Me.hshHistoryControls = New Dictionary(Of Integer, HistoryControl)(10)

            'we calculate the total count of controls to be displayed
            Dim elvetixHistoryVars As Elvetix.Core.Vars.ElvetixVarDescriptionCollection = ZenneRixData.GetHistoryVars()

            If (True) Then
                Dim elvetixHistoryVar As Elvetix.Core.Vars.ElvetixVarDescription
                For Each elvetixHistoryVar In elvetixHistoryVars
                    If (elvetixHistoryVar.Enabled = True) Then
                        numControls += 1
                    End If
                Next
            End If

            Dim localBaseClientHistoryVarDescription As DataModels.ElvetixVarShared
            Dim localCurrentHistoryControl As HistoryControl
            Dim localCurrentElvetixControl As Elvetix.Core.Win.UI.ElvetixLayoutManager.ElvetixControl

            Me.Dock = DockStyle.Fill
            ' X-Position
            Dim localXOffset As Integer = 4

            If (True) Then
                Dim elvetixHistoryVar As Elvetix.Core.Vars.ElvetixVarDescription
                For Each elvetixHistoryVar In elvetixHistoryVars
                    ' The properties lookup runs for every variable, enabled or not, before the
                    ' Enabled check.
                    localBaseClientHistoryVarDescription = DataModels.Asset.HistoryVarProperties.Item(elvetixHistoryVar.Id)

                    If (elvetixHistoryVar.Enabled = True) Then
                        localCurrentHistoryControl = New HistoryControl(localBaseClientHistoryVarDescription)
                        ' Dictionary.Add throws on a duplicate Id, which the Catch below logs,
                        ' leaving only the controls built so far.
                        hshHistoryControls.Add(elvetixHistoryVar.Id, localCurrentHistoryControl)

                        Dim localAdvRelSourceField As Elvetix.Core.AdvancedRelationships.Desktop.Conditions.AdvRelSourceField
                        localAdvRelSourceField = New Elvetix.Core.AdvancedRelationships.Desktop.Conditions.AdvRelSourceField(Elvetix.Core.AdvancedRelationships.Desktop.Conditions.AdvRelSourceFields.Complication, localBaseClientHistoryVarDescription.Id)
                        AdvRelProcessor.AddFocusableControl(localCurrentHistoryControl.BaseControl, localAdvRelSourceField)

                        ' The control fills the width minus a 4-pixel margin on each side, so a
                        ' 300-wide form gives a 292-wide control at x = 4, and the anchor keeps
                        ' that margin when the form resizes.
                        localCurrentHistoryControl.Width = Me.Width - localXOffset * 2
                        localCurrentHistoryControl.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
                        localCurrentHistoryControl.Location = New Point(localXOffset, i_lastCtrlPos)
                        Me.MainPanel.Controls.Add(localCurrentHistoryControl)

                        If (elvetixHistoryVar.Enabled = False) Then
                            localCurrentHistoryControl.Visible = False
                        Else
                            ' Each control sits directly below the previous one, so heights of 40
                            ' and 60 place the second control at y = 40 and leave the offset at
                            ' 100.
                            i_lastCtrlPos += localCurrentHistoryControl.Size.Height

                            localCurrentElvetixControl = New Elvetix.Core.Win.UI.ElvetixLayoutManager.ElvetixControl(localCurrentHistoryControl, New Elvetix.Core.Win.UI.ElvetixLayoutManager.ElvetixControlID(Elvetix.Core.Win.UI.ElvetixLayoutManager.ElvetixControlIDs.HistoryVar, localBaseClientHistoryVarDescription.Id))
                            localCurrentElvetixControl.FriendlyName = elvetixHistoryVar.Name & " (HistoryVar" & elvetixHistoryVar.Id.ToString & ")"

                            localCurrentElvetixControl.CanSizeVertically = False
                            localCurrentElvetixControl.CanSizeHorizontally = True
                            localCurrentElvetixControl.CanSetVisibility = False

                            Elvetix.Core.Win.UI.ElvetixLayoutManager.ElvetixLayoutManager.Controls.Add(localCurrentElvetixControl)
                        End If
                    End If
                Next
            End If

            ' Sizes the form to exactly the stacked height, 100 in the example above.
            Me.Height = i_lastCtrlPos
        Catch ex As Exception
            ' Errors are logged and not rethrown, so the constructor still completes.
            LoggingHandler.HandleError(ex)
        End Try
        Me.ResumeLayout(True)
    End Sub

    ''' <summary>
    ''' Returns the field itself, so callers share and can change the same dictionary.
    ''' </summary>
    Public ReadOnly Property HistoryVarControls() As Dictionary(Of Integer, HistoryControl)
        Get
            Return hshHistoryControls
        End Get
    End Property

    ''' <summary>
    ''' Every enabled variable in the manifest needs a control under its Id, or the dictionary
    ''' indexer throws KeyNotFoundException.
    ''' </summary>
    Public Sub AssignData(manifest As DataModels.AssetManifest)
        'History Vars
        For Each tClientHistoryVar As DataModels.HistoryVar In manifest.HistoryVars
            If (tClientHistoryVar.SharedProperties.Enabled = True) Then
                Me.hshHistoryControls(tClientHistoryVar.Id).HistoryVar = tClientHistoryVar
            End If
        Next
        'End History Vars
    End Sub

    Public Sub FocusInputControl(hVarNum As Integer, selectionType As Elvetix.Core.AdvancedRelationships.ActionType.FocusDesktopFieldAction.SelectionType)
        ' Numbers with no control are ignored silently.
        If (Me.hshHistoryControls.ContainsKey(hVarNum)) Then
            Me.hshHistoryControls(hVarNum).FocusInputControl(selectionType)
        End If
    End Sub

#End Region

End Class
