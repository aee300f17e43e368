Imports ElriNor.Core
Imports ElriNor.DataModels
Imports Elvetix.Core.Win.UI

''' <summary>
''' The carrier box of the scan screen: pick the manifest's external carrier from the carrier list,
''' lock it across clears, or add a new custom carrier.
''' </summary>
Public Class CustomCarrierControl
    Inherits PickPanel

    ''' <summary>
    ''' Raised only after the add dialog succeeded, the list was reloaded and the new name selected.
    ''' </summary>
    Public Event CustomCarrierAdded As EventHandler

    Friend WithEvents CarrierLabel As New Infragistics.Win.Misc.UltraLabel()
    Friend WithEvents CarrierInfoComboBox As New Infragistics.Win.UltraWinEditors.UltraComboEditor()
    Friend WithEvents LockCheckBox As New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
    Friend WithEvents AddCarrierButton As New Infragistics.Win.Misc.UltraButton()

    Public Sub New()
        ' Sized before the anchored children are added, so their anchors keep these bounds.
        Size = New Size(199, 60)
        CarrierLabel.SetBounds(0, 0, 120, 18)
        CarrierInfoComboBox.SetBounds(0, 20, 140, 22)
        CarrierInfoComboBox.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
        CarrierInfoComboBox.AccessibleName = "Carrier"
        AddCarrierButton.SetBounds(144, 20, 24, 22)
        AddCarrierButton.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        AddCarrierButton.Text = "+"
        LockCheckBox.SetBounds(172, 22, 20, 18)
        LockCheckBox.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        Controls.AddRange(New Control() {CarrierLabel, CarrierInfoComboBox, AddCarrierButton, LockCheckBox})

        ' In design mode the constructor returns before the resource caption, user font and
        ' carrier list are loaded.
        If TalriTia.Core.Utils.VSHelper.IsInDesignMode Then Return
        Font = GlobalLibrary.UserFont
        CarrierLabel.Text = ResourceValuesContext.Instance.GetString("carrier")
        Reinitialize()
    End Sub

    ''' <summary>Reloads the carrier list and applies the CarrierEnabled setting.</summary>
    Public Sub Reinitialize()
        ' Clearing the items drops the current choice, so the text is saved first and written back
        ' after the list is rebuilt; each carrier name serves as both value and display text.
        Dim current = CarrierSelectedValue
        CarrierInfoComboBox.Items.Clear()
        For Each row As DataRowView In ZenneRixData.GetSortedCarrierList()
            Dim name As String = Convert.ToString(row("CarrierName"))
            CarrierInfoComboBox.Items.Add(name, name)
        Next
        CarrierSelectedValue = current
        ' The CarrierEnabled setting is read afresh on each reload, so a change takes effect the
        ' next time Reinitialize runs.
        InputEnabled = ZenneRixData.GetClientSettings.Main.CarrierEnabled
    End Sub

    ''' <summary>
    ''' The getter reports only the combo's state; the setter switches the combo, add button and
    ''' lock box together.
    ''' </summary>
    Public Property InputEnabled As Boolean
        Get
            Return CarrierInfoComboBox.Enabled
        End Get
        Set(value As Boolean)
            CarrierInfoComboBox.Enabled = value
            AddCarrierButton.Enabled = value
            LockCheckBox.Enabled = value
        End Set
    End Property

    ''' <summary>
    ''' Reports only the check box; Clear below does not consult it.
    ''' </summary>
    Public ReadOnly Property IsLocked As Boolean
        Get
            Return LockCheckBox.Checked
        End Get
    End Property

    Public Property CarrierSelectedValue As String
        Get
            Return CarrierInfoComboBox.Text
        End Get
        Set(value As String)
            CarrierInfoComboBox.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Clear ignores IsLocked; it empties both the carrier name and the carrier code in the
    ''' manifest.
    ''' </summary>
    Public Sub Clear()
        CarrierInfoComboBox.Clear()
        AssetManifest.Current.SetCustomCarrier(String.Empty, "")
    End Sub

    Private Sub CarrierInfoComboBox_ValueChanged(sender As Object, e As EventArgs) Handles CarrierInfoComboBox.ValueChanged
        ' The manifest is written only when its carrier differs from the text. For example, if the
        ' manifest already holds "X", a change to "X" does nothing; otherwise the code is looked
        ' up from the name.
        If AssetManifest.Current.CustomCarrier <> CarrierInfoComboBox.Text Then
            AssetManifest.Current.SetCustomCarrier(CarrierInfoComboBox.Text, ZenneRixData.GetCarrierCode(CarrierInfoComboBox.Text))
        End If
    End Sub

    Private Sub AddCarrierButton_Click(sender As Object, e As EventArgs) Handles AddCarrierButton.Click
        Dim carrierName As String = Nothing
        ' The dialog fills carrierName by reference. Reinitialize restores the previously selected
        ' text, so the new name must be selected after it; the event is raised last.
        If IntraRuntimeHelper.ShowAddNewCustomCarrierDialog(Me, carrierName) Then
            Reinitialize()
            CarrierSelectedValue = carrierName
            RaiseEvent CustomCarrierAdded(Me, EventArgs.Empty)
        End If
    End Sub

    Public ReadOnly Property BaseControl As Control
        Get
            Return CarrierInfoComboBox
        End Get
    End Property
End Class
