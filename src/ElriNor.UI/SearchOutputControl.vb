' Shows one checkbox per search output field and keeps a dictionary from each SearchOutputField
' key to its checkbox. The constructor tags the designer checkboxes and collects them into the
' dictionary. It then builds extra checkboxes for enabled custom vars in three group boxes and
' applies the defaults. OutputFields reads the checked keys in sorted order, and writing it clears
' every box before checking the matching enabled ones. Defaults come from client settings strings,
' with a fixed list as fallback.
Imports Elvetix.Contracts.Data.Search
Imports ElriNor.Core
Imports Elvetix.Core
Imports Elvetix.Core.Vars

Public Class SearchOutputControl
    Implements ISearchOutputsControl

    ''' <summary>
    ''' Single lookup from output field to checkbox, shared by the constructor,
    ''' InitIntraVarControls, OutputFields and Clear; it must be filled before any selection is
    ''' applied.
    ''' </summary>
    Private _hshOutputControls As Dictionary(Of SearchOutputField, Infragistics.Win.UltraWinEditors.UltraCheckEditor)

    Public Sub New()
        InitializeComponent()

        ' The profile's asset name feeds both captions; for example "Truck" gives "Truck #" and
        ' "Parent Truck #".
        Dim assetName As String = ZenneRixData.GetProfileSettings.SpeedConsole.AssetName
        Me.AssetIDOutputBox.Text = assetName & " #"
        Me.HParentOutputBox.Text = "Parent " & assetName & " #"

        'Tag each control with the search output type it represents
        Me.AssetIDOutputBox.Tag = SearchOutputFields.AssetId
        Me.OwnerNameOutputBox.Tag = SearchOutputFields.OwnerName
        Me.HStatusOutputBox.Tag = SearchOutputFields.HStatus
        Me.HDateOutputBox.Tag = SearchOutputFields.HDate
        Me.CarrierOutputBox.Tag = SearchOutputFields.Carrier
        Me.CurrentNameOutputBox.Tag = SearchOutputFields.CurrentLoc
        Me.IntraUserNameOutputBox.Tag = SearchOutputFields.IntraLoc
        Me.ClientTypeOutputBox.Tag = SearchOutputFields.ClientType
        Me.ClientNameOutputBox.Tag = SearchOutputFields.ClientName
        Me.HParentOutputBox.Tag = SearchOutputFields.HParent
        Me.DestinationIDOutputBox.Tag = SearchOutputFields.DestID
        Me.DestinationNameOutputBox.Tag = SearchOutputFields.DestName
        Me.OwnerIDOutputBox.Tag = SearchOutputFields.AssetOwner
        Me.CurrentIDOutputBox.Tag = SearchOutputFields.CurrentID
        Me.EmailAddressOutputBox.Tag = SearchOutputFields.EmailAddress
        Me.cbFirstScanDate.Tag = SearchOutputFields.FirstScanDate

        Me.SignatureImageOutputBox.Tag = SearchOutputFields.Sig
        Me.SnapshotImageOutputBox.Tag = SearchOutputFields.Snapshot
        Me.BarcodeFontOutputBox.Tag = SearchOutputFields.Bar
        Me.BarcodeImageCheckbox.Tag = SearchOutputFields.BarIMG

        ' This search runs before the custom var boxes exist, so those are added to the dictionary
        ' separately. Checkboxes whose Tag is neither type are left out, and two boxes with equal
        ' keys would make Add throw.
        Dim controls As List(Of Infragistics.Win.UltraWinEditors.UltraCheckEditor) = TalriTia.Windows.Forms.ControlUtils.FindControlsOfType(Of Infragistics.Win.UltraWinEditors.UltraCheckEditor)(Me, True)
        ' The count only sets the initial capacity; the custom var entries added later grow the
        ' dictionary.
        _hshOutputControls = New Dictionary(Of SearchOutputField, Infragistics.Win.UltraWinEditors.UltraCheckEditor)(controls.Count)
        For Each chk As Infragistics.Win.UltraWinEditors.UltraCheckEditor In controls
            If TypeOf chk.Tag Is SearchOutputFields Then
                _hshOutputControls.Add(New SearchOutputField(DirectCast(chk.Tag, SearchOutputFields)), chk)
            ElseIf TypeOf chk.Tag Is SearchOutputField Then
                _hshOutputControls.Add(DirectCast(chk.Tag, SearchOutputField), chk)
            End If
        Next

        ' Each group's keys carry its own var type, so these calls must follow the dictionary's
        ' creation.
        InitIntraVarControls(Me.ItemVarGroupBox, ZenneRixData.GetItemVars(), SearchOutputFields.CustomIVar)

        InitIntraVarControls(Me.HistoryVarGroupBox, ZenneRixData.GetHistoryVars(), SearchOutputFields.CustomHVar)

        InitIntraVarControls(Me.RecipientLocationGroupBox, ZenneRixData.GetRecipVars(), SearchOutputFields.CustomAVar)

        ' Runs last so that every checkbox, including generated ones, exists before defaults are
        ' checked.
        Me.SetDefaultOutputs()
    End Sub

    ''' <summary>
    ''' Stacks one checkbox per enabled var at x=12, starting at y=4, each next one at the previous
    ''' Bottom plus 2. For example, a 20-high box at y=4 puts the next at y=26. Disabled vars get no
    ''' box and so can never be selected.
    ''' </summary>
    Private Sub InitIntraVarControls(ByVal parentContainer As Control, ByVal intraVars As IntraVarDescriptionCollection, ByVal varType As SearchOutputFields)
        Dim curX As Integer = 12
        Dim curY As Integer = 4
        Dim paddingY As Integer = 2
        For Each varDescr As IntraVarDescription In intraVars
            If varDescr.Enabled Then
                Dim output As New Infragistics.Win.UltraWinEditors.UltraCheckEditor
                output.Visible = True
                output.Enabled = True
                output.Text = varDescr.Name
                output.Location = New Point(curX, curY)
                ' Stretches the box to the container's right edge.
                output.Width = parentContainer.ClientSize.Width - output.Left
                ' The key pairs the var type with the var Id, so the same Id in different groups
                ' gives distinct keys.
                Dim soField As New SearchOutputField(varType, varDescr.Id)
                output.Tag = soField
                parentContainer.Controls.Add(output)
                curY = output.Bottom + paddingY

                _hshOutputControls.Add(soField, output)
            End If
        Next
    End Sub

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property OutputFields() As SearchOutputField() Implements ISearchOutputsControl.OutputFields
        Get
            Dim selectedOutputs As New List(Of SearchOutputField)(10)
            For Each kvp As KeyValuePair(Of SearchOutputField, Infragistics.Win.UltraWinEditors.UltraCheckEditor) In _hshOutputControls
                If kvp.Value.Checked Then
                    selectedOutputs.Add(kvp.Key)
                End If
            Next

            ' Sorting makes the returned order independent of dictionary enumeration order.
            selectedOutputs.Sort()

            Return selectedOutputs.ToArray()
        End Get
        Set(ByVal value As SearchOutputField())
            ' Clearing first means fields absent from value end unchecked, and Nothing leaves
            ' everything unchecked.
            Me.Clear()
            If value IsNot Nothing Then
                For Each outputField As SearchOutputField In value
                    ' Unknown fields and disabled boxes are skipped silently.
                    If _hshOutputControls.ContainsKey(outputField) AndAlso _hshOutputControls(outputField).Enabled Then
                        _hshOutputControls(outputField).Checked = True
                    End If
                Next
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets the default search outputs as defined by the client settings.
    ''' </summary>
    Public Shared Function GetDefaultSearchOutputs() As SearchOutputField()
        ' Fallback used when settings are empty or reading them throws.
        Dim result() As SearchOutputField = _
            New SearchOutputField() { _
                        New SearchOutputField(SearchOutputFields.AssetId), _
                        New SearchOutputField(SearchOutputFields.OwnerName), _
                        New SearchOutputField(SearchOutputFields.HStatus), _
                        New SearchOutputField(SearchOutputFields.HDate), _
                        New SearchOutputField(SearchOutputFields.Carrier), _
                        New SearchOutputField(SearchOutputFields.CurrentLoc), _
                        New SearchOutputField(SearchOutputFields.IntraLoc) _
                    }
        Try
            Dim defaultOutputFields() As String = ZenneRixData.GetClientSettings().Misc.SearchDefaultOutputs
            If defaultOutputFields IsNot Nothing AndAlso defaultOutputFields.Length > 0 Then
                Dim outputs As New List(Of SearchOutputField)(defaultOutputFields.Length)
                For Each s As String In defaultOutputFields
                    ' Each entry is "type" or "type_varId", where both parts are integers. A type
                    ' that fails TryParse drops only that entry. An entry with more than two parts
                    ' gets no VarId.
                    Dim sParts As String() = s.Split("_"c)
                    Dim outputField As SearchOutputFields
                    ' A non-numeric part makes Convert throw, and the catch then discards every
                    ' parsed entry, returning the fallback.
                    If Elvetix.Core.Utilities.EnumEx.TryParse(Of SearchOutputFields)(Convert.ToInt32(sParts(0)), True, outputField) Then
                        Dim soField As New SearchOutputField(outputField)
                        If sParts.Length = 2 Then
                            soField.VarId = Convert.ToInt32(sParts(1))
                        End If
                        outputs.Add(soField)
                    End If
                Next

                ' If no entry parses, this yields an empty array rather than the fallback.
                result = outputs.ToArray()
            End If
        Catch ex As Exception
            'use what was set up above
        End Try

        Return result
    End Function

    Public Sub SetDefaultOutputs() Implements ISearchOutputsControl.SetDefaultOutputs
        ' Goes through the setter, so defaults with no checkbox or a disabled one are dropped.
        Me.OutputFields = SearchOutputControl.GetDefaultSearchOutputs
    End Sub

    ''' <summary>
    ''' Unchecks every box in the dictionary, generated ones included.
    ''' </summary>
    Public Sub Clear() Implements ISearchOutputsControl.Clear
        For Each kvp As KeyValuePair(Of SearchOutputField, Infragistics.Win.UltraWinEditors.UltraCheckEditor) In _hshOutputControls
            kvp.Value.Checked = False
        Next
    End Sub
End Class
