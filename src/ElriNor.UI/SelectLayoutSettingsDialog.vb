Imports Elvetix.Core.Win.UI.ElvetixLayoutManager

''' <summary>
''' Lets the user choose what a captured screen layout takes: the control layout, the dock layout,
''' and each grid, tab control and splitter of the screen. An entry left checked keeps its
''' properties (All when it had none); an unchecked one is captured with None.
''' </summary>
Public Class SelectLayoutSettingsDialog
    Inherits Form

    ''' <summary>
    ''' CheckOnClick lets one click toggle an entry. With IntegralHeight off, the list fills the
    ''' docked area exactly rather than shrinking to whole rows.
    ''' </summary>
    Private ReadOnly SettingsList As New CheckedListBox With {.CheckOnClick = True, .Dock = DockStyle.Fill, .IntegralHeight = False}
    Private ReadOnly ButtonPanel As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 36, .FlowDirection = FlowDirection.RightToLeft}
    Private ReadOnly OkDialogButton As New Button With {.DialogResult = DialogResult.OK}
    Private ReadOnly CancelDialogButton As New Button With {.DialogResult = DialogResult.Cancel}
    ''' <summary>
    ''' The object last given to the setter. The getter writes the check states back into this same
    ''' object, so the caller's object changes when the property is read.
    ''' </summary>
    Private _captureSettings As LayoutCaptureSettings

    Private Class Entry
        Public Text As String
        ''' <summary>
        ''' A plain String for the two fixed entries, or the GridID, TabControlID or
        ''' SplitterControlID key from the settings dictionaries. The getter picks the field to
        ''' update by looking at this value.
        ''' </summary>
        Public Key As Object
        ''' <summary>
        ''' CheckedListBox shows each item through ToString, so this is the text the user sees.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return Text
        End Function
    End Class

    Public Sub New()
        Text = ResourceValuesContext.Instance.GetString("save_layout")
        ShowInTaskbar = False
        MinimizeBox = False
        MaximizeBox = False
        ClientSize = New Size(320, 360)
        OkDialogButton.Text = ResourceValuesContext.Instance.GetString("ok")
        CancelDialogButton.Text = ResourceValuesContext.Instance.GetString("cancel")
        ' The panel flows right to left, so the first control added sits rightmost: Cancel on the
        ' right and OK to its left.
        ButtonPanel.Controls.AddRange(New Control() {CancelDialogButton, OkDialogButton})
        ' Docking is laid out from the last control added, so ButtonPanel takes the bottom strip
        ' first and the Fill list takes what remains.
        Controls.Add(SettingsList)
        Controls.Add(ButtonPanel)
        AcceptButton = OkDialogButton
        CancelButton = CancelDialogButton
    End Sub

    Public Property CaptureSettings As LayoutCaptureSettings
        Get
            ' Reading the property before any value is set, or after Nothing is set, yields
            ' Nothing.
            If _captureSettings Is Nothing Then Return Nothing
            For i = 0 To SettingsList.Items.Count - 1
                Dim entry = DirectCast(SettingsList.Items(i), Entry)
                Dim isChecked = SettingsList.GetItemChecked(i)
                ' Select Case True runs the first Case whose expression is True. The string keys
                ' are tested before the ID types.
                Select Case True
                    Case "ControlLayout".Equals(entry.Key)
                        _captureSettings.ControlLayout = isChecked
                    Case "DockLayout".Equals(entry.Key)
                        _captureSettings.DockLayout = isChecked
                    Case TypeOf entry.Key Is GridID
                        Dim id = DirectCast(entry.Key, GridID)
                        ' For example, a grid saved with None and then checked by the user becomes
                        ' All. A grid saved with a value other than None and left checked keeps
                        ' that value unchanged.
                        _captureSettings.GridSettings(id) = If(isChecked, If(_captureSettings.GridSettings(id) = GridPropertyCaptureSettings.None, GridPropertyCaptureSettings.All, _captureSettings.GridSettings(id)), GridPropertyCaptureSettings.None)
                    Case TypeOf entry.Key Is TabControlID
                        Dim id = DirectCast(entry.Key, TabControlID)
                        _captureSettings.TabSettings(id) = If(isChecked, If(_captureSettings.TabSettings(id) = TabPropertyCaptureSettings.None, TabPropertyCaptureSettings.All, _captureSettings.TabSettings(id)), TabPropertyCaptureSettings.None)
                    Case TypeOf entry.Key Is SplitterControlID
                        Dim id = DirectCast(entry.Key, SplitterControlID)
                        _captureSettings.SplitterSettings(id) = If(isChecked, If(_captureSettings.SplitterSettings(id) = SplitterPropertyCaptureSettings.None, SplitterPropertyCaptureSettings.All, _captureSettings.SplitterSettings(id)), SplitterPropertyCaptureSettings.None)
                End Select
            Next
            Return _captureSettings
        End Get
        Set(value As LayoutCaptureSettings)
            _captureSettings = value
            ' The list is cleared before the Nothing check, so setting Nothing also leaves the
            ' list empty.
            SettingsList.Items.Clear()
            If value Is Nothing Then Return
            ' The second argument of Add sets the entry's starting check state from the current
            ' setting.
            SettingsList.Items.Add(New Entry With {.Text = "Control layout", .Key = "ControlLayout"}, value.ControlLayout)
            SettingsList.Items.Add(New Entry With {.Text = "Dock layout", .Key = "DockLayout"}, value.DockLayout)
            ' The per-control entries follow the dictionaries' own enumeration order: grids first,
            ' then tabs, then splitters.
            For Each pair In value.GridSettings
                SettingsList.Items.Add(New Entry With {.Text = "Grid: " & pair.Key.ToString(), .Key = pair.Key}, pair.Value <> GridPropertyCaptureSettings.None)
            Next
            For Each pair In value.TabSettings
                SettingsList.Items.Add(New Entry With {.Text = "Tabs: " & pair.Key.ToString(), .Key = pair.Key}, pair.Value <> TabPropertyCaptureSettings.None)
            Next
            For Each pair In value.SplitterSettings
                SettingsList.Items.Add(New Entry With {.Text = "Splitter: " & pair.Key.ToString(), .Key = pair.Key}, pair.Value <> SplitterPropertyCaptureSettings.None)
            Next
        End Set
    End Property
End Class
