' Lets the user pick a label size from a standard list or type a custom width and height in
' inches. The first list entry holds Size.Empty and marks custom mode; every other entry carries
' its size in hundredths of an inch. LabelSize turns either choice into that unit, reading the
' custom editors when custom mode is active. Choosing a standard size disables the custom editors.
' The OK and Cancel buttons only raise AcceptInput or CancelInput, so the host decides what to do
' with LabelSize.
Option Strict On
Public Class LabelSizeControl
    Public Event AcceptInput As EventHandler
    Public Event CancelInput As EventHandler

#Region " Constructor "
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        cboStandardSize.AccessibleName = "Standard Size"
        neWidth.AccessibleName = "Width"
        neHeight.AccessibleName = "Height"

        Dim list As Infragistics.Win.ValueList = LabelHelper.GetStandardLabelSizes()
        ' The placeholder is inserted at index 0, so index 0 always means custom, and
        ' IsCustomSizeSpecified recognises it by its Size.Empty value.
        list.ValueListItems.Insert(0, Size.Empty, "<Custom Size>").Appearance.ForeColor = Color.Gray
        cboStandardSize.ValueList = list

        InitResourceStrings()
    End Sub

    Private Sub InitResourceStrings()
        lblSelectLabelSize.Text = Elvetix.Resources.Core.ResourceValuesContext.Instance.GetString("select_label_size") & ":"

        lblWidth.Text = Elvetix.Resources.Core.ResourceValuesContext.Instance.GetString("width") & ":"
        lblHeight.Text = Elvetix.Resources.Core.ResourceValuesContext.Instance.GetString("height") & ":"
        lblMetricWidth.Text = Elvetix.Resources.Core.ResourceValuesContext.Instance.GetString("inches")
        lblMetricHeight.Text = Elvetix.Resources.Core.ResourceValuesContext.Instance.GetString("inches")

        lblStandardSize.Text = Elvetix.Resources.Core.ResourceValuesContext.Instance.GetString("standard_size")

        CancelButton.Text = Elvetix.Resources.Core.ResourceValuesContext.Instance.GetString("cancel")
        OkButton.Text = Elvetix.Resources.Core.ResourceValuesContext.Instance.GetString("ok")
    End Sub
#End Region

#Region " Exposed Properties "
    Public Property LabelSize As Size
        Get
            If IsCustomSizeSpecified() Then
                Dim sizeInches As SizeF = CustomSizeInches
                ' Scales inches to hundredths with rounding, so 4 by 6 inches becomes Size(400,
                ' 600).
                Return New Size(Convert.ToInt32(sizeInches.Width * 100), Convert.ToInt32(sizeInches.Height * 100))
            Else
                Return DirectCast(cboStandardSize.Value, Size)
            End If
        End Get
        Set(value As Size)
            ' Dirty the value
            cboStandardSize.SelectedIndex = -1

            ' A size matching a standard entry selects that entry; otherwise the branch below
            ' selects the custom item and loads the editors.
            cboStandardSize.Value = CObj(value)

            ' Setting the standard document size sets both width and height
            If cboStandardSize.SelectedIndex <= 0 Then

                ' Setting the edit controls sets the custom size.
                cboStandardSize.SelectedIndex = 0
                ' VB "/" divides as floating point, so 850 becomes 8.5 inches rather than 8.
                neWidth.Value = value.Width / 100
                neHeight.Value = value.Height / 100
            End If
        End Set
    End Property

    Public Property CustomSizeInches As SizeF
        Get
            ' Reads the editors even while they are disabled, so it returns the last custom values
            ' entered.
            Return New SizeF(Convert.ToSingle(neWidth.Value), Convert.ToSingle(neHeight.Value))
        End Get
        Set(value As SizeF)
            neWidth.Value = value.Width
            neHeight.Value = value.Height
        End Set
    End Property

    Private ReadOnly Property IsCustomSizeSpecified() As Boolean
        Get
            ' No selection at all also counts as custom mode, so LabelSize then falls back to the
            ' editors.
            Return cboStandardSize.Value Is Nothing OrElse DirectCast(cboStandardSize.Value, Size) = Size.Empty
        End Get
    End Property

#End Region

#Region " Standard Size Change "
    ''' <summary>
    ''' Also fires when the LabelSize setter changes the selection, keeping the editors' enabled
    ''' state in step.
    ''' </summary>
    Private Sub cboStandardSize_ValueChanged(sender As Object, e As EventArgs) Handles cboStandardSize.ValueChanged
        ' If they choose a standard size, disable the custom dimension editors.
        SetCustomSizeControlsEnabled(IsCustomSizeSpecified())
    End Sub

    Private Sub SetCustomSizeControlsEnabled(ByVal bEnabled As Boolean)
        lblWidth.Enabled = bEnabled
        lblHeight.Enabled = bEnabled
        lblMetricWidth.Enabled = bEnabled
        lblMetricHeight.Enabled = bEnabled

        neWidth.Enabled = bEnabled
        neHeight.Enabled = bEnabled
    End Sub

#End Region

#Region " Event Handlers "
    ''' <summary>
    ''' The host is expected to read LabelSize in response to AcceptInput.
    ''' </summary>
    Private Sub OkButton_Click(sender As Object, e As EventArgs) Handles OkButton.Click
        RaiseEvent AcceptInput(Me, EventArgs.Empty)
    End Sub

    Private Sub CancelButton_Click(sender As Object, e As EventArgs) Handles CancelButton.Click
        RaiseEvent CancelInput(Me, EventArgs.Empty)
    End Sub

#End Region
End Class
