' Lets the user choose a label size either from the standard size list or as a custom width and
' height entered in inches. The standard list gets an extra first entry whose value is Size.Empty,
' which stands for the custom choice. LabelSize reads and writes sizes in hundredths of an inch,
' taking them from the selected list value or converting the custom inch fields. Whenever the list
' value changes, the width and height controls are enabled only while the custom entry is selected
' or nothing is selected.
Imports System.Windows.Forms
Imports Infragistics.Win
Imports Elvetix.Core.Win.UI
Imports Intra.Resources.Core


Public Class LabelSizeDialog
    Public Sub New()
        InitializeComponent()

        Dim standardSizes As ValueList = LabelHelper.GetStandardLabelSizes()

        ' The custom entry goes at index 0, which the LabelSize setter relies on when it falls
        ' back to custom.
        Dim item As ValueListItem = standardSizes.ValueListItems.Insert( _
           0, _
           Drawing.Size.Empty, _
           "<" + ResourceValuesContext.Instance.GetString("custom_size") + ">" _
        )
        item.Appearance.ForeColor = Drawing.Color.Gray
        cboStandardSize.ValueList = standardSizes

        InitResourceStrings()
    End Sub

    Private Sub InitResourceStrings()
        lblSelectLabelSize.Text = ResourceValuesContext.Instance.GetString("select_label_size")
        OkButton.Text = ResourceValuesContext.Instance.GetString("ok")
        CancelButton.Text = ResourceValuesContext.Instance.GetString("cancel")
        lblWidth.Text = ResourceValuesContext.Instance.GetString("width") + ":"
        lblHeight.Text = ResourceValuesContext.Instance.GetString("height") + ":"
        lblMetricWidth.Text = ResourceValuesContext.Instance.GetString("inches")
        lblMetricHeight.Text = ResourceValuesContext.Instance.GetString("inches")
        lblStandardSize.Text = ResourceValuesContext.Instance.GetString("standard_size") + ":"
    End Sub

    Public Property LabelSize() As Drawing.Size
        Get
            ' Custom inch values are scaled by 100 and rounded, so 2.5 by 1.25 inches gives 250 by
            ' 125.
            If IsCustomSizeSpecified Then
                With Me.CustomSizeInches
                    Return New Drawing.Size( _
                        Convert.ToInt32(.Width * 100), _
                        Convert.ToInt32(.Height * 100) _
                    )
                End With
            Else
                Return DirectCast(cboStandardSize.Value, Drawing.Size)
            End If
        End Get
        Set(ByVal newSize As Drawing.Size)
            ' Clearing the selection first means the index checked below reflects only whether
            ' newSize matched a list value.
            cboStandardSize.SelectedIndex = -1
            cboStandardSize.Value = newSize
            ' Index -1 means no standard entry matched and 0 means newSize was empty; both select
            ' the custom entry and show the size in inches, so 250 becomes 2.5.
            If cboStandardSize.SelectedIndex <= 0 Then
                ' Custom
                cboStandardSize.SelectedIndex = 0
                neWidth.Value = newSize.Width / 100.0
                neHeight.Value = newSize.Height / 100.0
            End If
        End Set
    End Property

    Public Property CustomSizeInches() As Drawing.SizeF
        Get
            Return New Drawing.SizeF( _
                Convert.ToSingle(neWidth.Value), _
                Convert.ToSingle(neHeight.Value) _
            )
        End Get
        Set(ByVal newSize As Drawing.SizeF)
            neWidth.Value = newSize.Width
            neHeight.Value = newSize.Height
        End Set
    End Property

    Private ReadOnly Property IsCustomSizeSpecified() As Boolean
        Get
            ' Having no selection counts as custom, just like the Size.Empty entry.
            Return cboStandardSize.Value Is Nothing OrElse _
                DirectCast(cboStandardSize.Value, Drawing.Size) = Drawing.Size.Empty
        End Get
    End Property

    Private Sub cboStandardSize_ValueChanged( _
        ByVal sender As Object, _
        ByVal e As EventArgs _
    ) Handles cboStandardSize.ValueChanged
        ' Also runs when the LabelSize setter changes the selection, which keeps the editors'
        ' enabled state matching the chosen entry.
        SetCustomSizeControlsEnabled(Me.IsCustomSizeSpecified)
    End Sub

    Private Sub SetCustomSizeControlsEnabled(ByVal bEnabled As Boolean)
        lblWidth.Enabled = bEnabled
        lblHeight.Enabled = bEnabled
        lblMetricWidth.Enabled = bEnabled
        lblMetricHeight.Enabled = bEnabled
        neWidth.Enabled = bEnabled
        neHeight.Enabled = bEnabled
    End Sub

End Class
