' A modal label picker: the constructor applies the user font, localizes captions, hides the
' set-as-default checkbox and loads the embedded selection control. The chosen label's id and name
' are copied from the control only when OK is clicked or a row is double-clicked, so LabelID and
' LabelName keep their earlier values after Cancel. LabelRecord instead reads the control's
' current selection directly.
Imports ElriNor.Core
Imports Intra.Resources.Core

Public Class LabelDialog

    Public Sub New()
        InitializeComponent()
        Font = GlobalLibrary.UserFont
        btnOK.StyleSetName = "PrimaryButton"
        ' Hidden by default to match the DefaultValue(False) attribute on ShowSetAsDefaultLabel.
        ShowSetAsDefaultLabel = False
        LabelSelectionControl1.LoadData(False)
        InitResourceStrings()
    End Sub

    Private Sub InitResourceStrings()
        btnOK.Text = ResourceValuesContext.Instance.GetString("ok")
        btnCancel.Text = ResourceValuesContext.Instance.GetString("cancel")
        cbSetAsDefaultLabel.Text = ResourceValuesContext.Instance.GetString("set_as_default")
        Text = ResourceValuesContext.Instance.GetString("choose_label") + "..."
    End Sub

    <System.ComponentModel.DefaultValue(False)>
    Public Property ShowSetAsDefaultLabel() As Boolean
        Get
            Return cbSetAsDefaultLabel.Visible
        End Get
        Set(ByVal value As Boolean)
            cbSetAsDefaultLabel.Visible = value
        End Set
    End Property

    Public Property SetAsDefaultLabelCaption() As String
        Get
            Return cbSetAsDefaultLabel.Text
        End Get
        Set(ByVal value As String)
            cbSetAsDefaultLabel.Text = value
        End Set
    End Property

    Public Property SetAsDefaultLabel() As Boolean
        Get
            Return cbSetAsDefaultLabel.Checked
        End Get
        Set(ByVal value As Boolean)
            cbSetAsDefaultLabel.Checked = value
        End Set
    End Property


    Private myProfileID As Integer
    Private m_sLabelID As Integer?
    Public Property LabelID() As Integer?
        Get
            Return m_sLabelID
        End Get
        Set(ByVal value As Integer?)
            ' Only preselects the row in the control; the getter still returns the value captured
            ' at the last OK, so reading right after setting does not echo value.
            LabelSelectionControl1.ActiveLabelId = value
        End Set
    End Property

    Private m_sLabelName As String
    Public ReadOnly Property LabelName() As String
        Get
            Return m_sLabelName
        End Get
    End Property

    Public ReadOnly Property LabelRecord() As Elvetix.Contracts.Data.Labels.LabelRecord
        Get
            Return LabelSelectionControl1.ActiveLabelRecord
        End Get
    End Property

    Private Sub LabelSelectionControl1_LabelRowDoubleClicked(sender As Object, e As EventArgs) Handles LabelSelectionControl1.LabelRowDoubleClicked
        ' Reuses the OK handler so a double-click captures id and name the same way.
        btnOK_Click(Me, EventArgs.Empty)
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        m_sLabelID = LabelSelectionControl1.ActiveLabelId
        m_sLabelName = LabelSelectionControl1.ActiveLabelName
        ' Setting DialogResult closes a dialog shown modally.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
