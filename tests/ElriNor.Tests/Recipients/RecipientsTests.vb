Imports Elvetix.Contracts.Data
Imports Elvetix.Contracts.Data.Recipient
Imports Elvetix.Contracts.Data.Search
Imports ElriNor.Core
Imports Xunit

Namespace Recipients
    <Collection("Client")>
    Public Class RecipientsTests

        ' A recipient added the way both add dialogs do (names only, no full name) is stored and
        ' found again by the server query GetFilteredRecipients, as the lazy-load grid asks it.
        <Fact>
        Public Sub AddedRecipientIsFoundByGetFilteredRecipients()
            Using session As New UI.StandinSession()
                session.LogIn()
                Dim empId = "T" & Guid.NewGuid().ToString("N").Substring(0, 8)
                Dim rec As New RecipientRecord With {.EmpId = empId, .FirstName = "Tess", .LastName = "Tester", .RecipientType = RecipientType.Person, .Status = 1}

                Assert.Equal(empId, ZenneRixData.AddRecipient(rec).Recipient.EmpId)

                Dim found = ZenneRixData.GetRecipients({New RecipientFilterClause(RecipientFilterField.EmpID, SearchComparisonType.Equals, empId), New RecipientFilterClause(RecipientFilterField.Special, SearchComparisonType.Equals, "1")}).Tables.Item(0)
                Assert.Single(found.Rows.Cast(Of DataRow)())
                Assert.True(ZenneRixData.DoesRecipientExist(empId))
            End Using
        End Sub

        ' ElriNor.UI's add-recipient dialog refuses OK with the name left empty and stays open, as its
        ' validator is set up (the name is required; only a null value counts as empty).
        <Fact>
        Public Sub AddNewRecipientDialog_WithEmptyName_StaysOpen()
            Using session As New UI.StandinSession()
                session.LogIn()
                Using dlg As New Global.ElriNor.UI.AddNewRecipientDialog()
                    dlg.RecipientType = RecipientType.Person
                    dlg.Show()
                    dlg.Controls.Find("txtEmpID", True).Single().Text = "T-NONAME"
                    DirectCast(dlg.Controls.Find("btnOk", True).Single(), Button).PerformClick()
                    Assert.Equal(DialogResult.None, dlg.DialogResult)
                End Using
            End Using
        End Sub

        ' The recipient selector titles its custom view tab with the caption from the client
        ' settings, not with the resource string.
        <Fact>
        Public Sub RecipientSelector_ShowsTheConfiguredCustomViewCaption()
            Using session As New UI.StandinSession()
                session.LogIn()
                Dim main = ZenneRixData.GetClientSettings().Main
                main.RecipientCustomViewEnabled = True
                main.RecipientCustomViewConfigurationSet = 1
                main.RecipientCustomViewCaption = "Mailroom view"
                Try
                    Using selector As New Global.ElriNor.UI.RecipLocSelectionControl()
                        Dim tabs = DirectCast(selector.Controls.Find("UltraTabControl1", True).Single(), Infragistics.Win.UltraWinTabControl.UltraTabControl)
                        Assert.Equal("Mailroom view", tabs.Tabs.Item(Global.ElriNor.UI.RecipLocSelectionControl.TAB_CUSTOM).Text)
                    End Using
                Finally
                    main.RecipientCustomViewEnabled = False
                End Try
            End Using
        End Sub

    End Class
End Namespace
