' Edits the parent ID of AssetManifest.Current, with a check box for Enabled and a text box for
' Value. Changes run both ways. PropertyChanged on the manifest's ParentId refreshes the controls.
' Check box changes write Enabled to the manifest and to the client settings for the current mode.
' Text reaches the manifest only when the text box loses focus. The handler is attached in the
' constructor and detached on Disposed. Without enterprise, both inputs are hidden but keep their
' bindings.
Imports System.ComponentModel
Imports ElriNor.Core
Imports ElriNor.DataModels
Imports Intra.Resources.Core
Imports Elvetix.Core.Win.UI

Public Class ParentIdControl
    Inherits PickPanel

    Public Sub New()
        InitializeComponent()
        'Screen Reader 
        ParentIDTextBox.AccessibleName = "Parent ID"


        ParentIDTextBox.EditAppearance = ZenneRixUiHelper.TextEditorEditApperance
        Me.Font = GlobalLibrary.UserFont


        EnableParentCheckBox.Text = ResourceValuesContext.Instance.GetString("enable_parent_blank_number", ZenneRixData.GetProfileSettings.SpeedConsole.AssetName)
        ' Removing first keeps the handler from being attached twice, so each manifest change
        ' updates the controls only once.
        RemoveHandler AssetManifest.Current.ParentId.PropertyChanged, AddressOf ParentId_PropertyChanged
        AddHandler AssetManifest.Current.ParentId.PropertyChanged, AddressOf ParentId_PropertyChanged

        'Hide the parent Id controls if there is no license
        If Not GlobalLibrary.IsEnterpriseEnabled Then
            Me.EnableParentCheckBox.Visible = False
            Me.ParentIDTextBox.Visible = False
        End If

 
    End Sub

    ''' <summary>
    ''' Setting this changes Checked, which runs EnableParentCheckBox_CheckedChanged and so also
    ''' writes the manifest and the per-screen setting.
    ''' </summary>
    Public Property InputEnabled As Boolean
        Get
            Return EnableParentCheckBox.Checked
        End Get
        Set(value As Boolean)
            EnableParentCheckBox.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' Only the text box is emptied, and the manifest Value keeps its old text until the text box
    ''' is left.
    ''' </summary>
    Public Sub Clear()
        ParentIDTextBox.Clear()
    End Sub


#Region "Data Binding"


    Private Sub ParentId_PropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        ' Any other property name is ignored.
        Select Case e.PropertyName
            Case NameOf(AssetManifest.Current.ParentId.Value)
                UpdateParentIdValueState()
                Exit Select
            Case NameOf(AssetManifest.Current.ParentId.Enabled)
                UpdateParentIdEnabledState()
                Exit Select
        End Select
    End Sub

    Private Sub UpdateParentIdEnabledState()
        ' Setting Checked here can run EnableParentCheckBox_CheckedChanged, which writes the same
        ' value back to the manifest and the client settings.
        EnableParentCheckBox.Checked = AssetManifest.Current.ParentId.Enabled
        ParentIDTextBox.Enabled = AssetManifest.Current.ParentId.Enabled
    End Sub

    Private Sub UpdateParentIdValueState()
        ParentIDTextBox.Text = AssetManifest.Current.ParentId.Value
    End Sub

    Private Sub EnableParentCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles EnableParentCheckBox.CheckedChanged
        AssetManifest.Current.ParentId.Enabled = EnableParentCheckBox.Checked
        ZenneRixData.GetClientSettingsPerScreen(AssetManifest.Current.Mode).ParentIdEnabled = EnableParentCheckBox.Checked
    End Sub

    Private Sub ParentIDTextBox_Leave(sender As Object, e As EventArgs) Handles ParentIDTextBox.Leave
        ' Writing on Leave rather than on each keystroke means typed text is not in the manifest
        ' until focus moves away.
        AssetManifest.Current.ParentId.Value = ParentIDTextBox.Text
    End Sub

    Private Sub ParentIdControl_DisposedUnhook(sender As Object, e As EventArgs) Handles MyBase.Disposed
        RemoveHandler AssetManifest.Current.ParentId.PropertyChanged, AddressOf ParentId_PropertyChanged
    End Sub


#End Region

    ''' <summary>
    ''' Hidden keeps the designer from serializing this property. Callers get the text box as the
    ''' control to focus or position.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property BaseControl As Control
        Get
            Return Me.ParentIDTextBox
        End Get
    End Property

End Class
