' Runs a modal dialog where the user types a new label's name and description, or picks an
' existing label to overwrite, beside an optional preview image. On load the selection control
' fills its list. Picking a label copies its name and description into the text boxes, and Clear
' resets all three. The public properties give the caller the selection, the texts and the
' overwrite choice.
Imports System.ComponentModel
Imports Elvetix.Resources.Core

Public Class AddLabelDialog

    Private myProfileID As Integer

    Private m_sLabelDesc As String
    Private m_sLabelName As String

    Private m_imgLabel As Image
    Private m_sLabelID As Integer

    ''' <summary>
    ''' The optional image replaces the preview picture only when one is given. Font and accessible
    ''' names are set after InitializeComponent because the controls exist only from then on.
    ''' </summary>
    Public Sub New(Optional newImg As Image = Nothing)

        InitializeComponent()
        Font = ElriNor.Core.GlobalLibrary.UserFont
        txtLabelName.AccessibleName = "Label Name"
        txtLabelDescription.AccessibleName = "Label Description"

        If Not newImg Is Nothing Then
            NewLabelPictureBox.Image = newImg
        End If

        InitResourceStrings()

    End Sub

    ''' <summary>
    ''' Colons are added here, so the resource texts for the two field captions are used without
    ''' them.
    ''' </summary>
    Private Sub InitResourceStrings()
        NewLabelGroupBox.Text = ResourceValuesContext.Instance.GetString("new_label")
        PreviewGroupBox.Text = ResourceValuesContext.Instance.GetString("preview")
        ceOverwrite.Text = ResourceValuesContext.Instance.GetString("overwrite_selected_label")
        DescriptionLabel.Text = ResourceValuesContext.Instance.GetString("label_description") & ":"
        NameLabel.Text = ResourceValuesContext.Instance.GetString("label_name") & ":"
        CancelButton.Text = ResourceValuesContext.Instance.GetString("cancel")
        OkButton.Text = ResourceValuesContext.Instance.GetString("ok")
        btnClear.Text = ResourceValuesContext.Instance.GetString("clear")
        Me.Text = ResourceValuesContext.Instance.GetString("add_label")
    End Sub

    ''' <summary>
    ''' Returns Nothing when no existing label is selected, which includes the state after Clear.
    ''' </summary>
    Public ReadOnly Property LabelID As Integer?
        Get
            Return LabelSelectionControl1.ActiveLabelId
        End Get
    End Property


    Public ReadOnly Property LabelDescription() As String
        Get
            LabelDescription = txtLabelDescription.Text
        End Get
    End Property

    Public ReadOnly Property LabelName() As String
        Get
            LabelName = txtLabelName.Text
        End Get
    End Property

    ''' <summary>
    ''' Reads True only when the check box is both enabled and checked. The setter changes only
    ''' Enabled, so setting it to False makes the getter return False without clearing the tick.
    ''' </summary>
    Public Property OverwriteExistingLabel() As Boolean
        Get
            Return ceOverwrite.Enabled AndAlso ceOverwrite.Checked
        End Get
        Set(value As Boolean)
            ceOverwrite.Enabled = value
        End Set
    End Property

    Private Sub OkButton_Click(sender As Object, e As EventArgs) Handles OkButton.Click
        ' Asks for confirmation only when a label is selected and overwriting is active. Cancel
        ' leaves the dialog open. No turns overwriting off through the setter, so the caller reads
        ' False while the dialog still closes with OK.
        If (LabelSelectionControl1.ActiveLabelId.HasValue AndAlso OverwriteExistingLabel) Then
            Select Case MessageBox.Show(ResourceValuesContext.Instance.GetString("msg_overwrite_label"),
                                        ResourceValuesContext.Instance.GetString("save"), MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                Case Windows.Forms.DialogResult.Cancel
                    Exit Sub
                Case Windows.Forms.DialogResult.Yes
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                Case Windows.Forms.DialogResult.No
                    OverwriteExistingLabel = False
                    Me.DialogResult = Windows.Forms.DialogResult.OK
            End Select
        End If
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Fills the editable boxes from the chosen label, so the user starts from its current name and
    ''' description.
    ''' </summary>
    Private Sub LabelSelectionControl1_LabelSelectionChanged(sender As Object, e As EventArgs) Handles LabelSelectionControl1.LabelSelectionChanged
        Try
            txtLabelName.Text = LabelSelectionControl1.ActiveLabelName
            txtLabelDescription.Text = LabelSelectionControl1.ActiveLabelDescription
        Catch ex As Exception

        End Try
    End Sub

    Private Sub AddLabelDialog_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LabelSelectionControl1.LoadData(False)
    End Sub

    ''' <summary>
    ''' Resetting ActiveLabelId makes LabelID Nothing, so a later OK skips the overwrite question.
    ''' </summary>
    Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click
        LabelSelectionControl1.ActiveLabelId = Nothing
        txtLabelName.Clear()
        txtLabelDescription.Clear()
        ceOverwrite.Checked = False
    End Sub
End Class
