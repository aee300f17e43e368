Imports System.Windows.Forms
Imports ElriNor.Core

Namespace Preferences
    ''' <summary>
    ''' Preferences (F4): the option pages' values saved with OK come back from the stand-in server.
    ''' </summary>
    <Collection("Client")>
    Public Class OptionDialogTests

        <Fact>
        Public Sub OkSavesThePagesSettingsToTheServer()
            Using session As New UI.StandinSession()
                session.LogIn()
                GlobalLibrary.InitializeGlobals()
                Dim intrusive = Not ZenneRixData.GetClientSettings().Main.AreFlagsIntrusive
                Using dialog As New Global.ElriNor.UI.IntraOptionDialog(Global.ElriNor.UI.IntraOptionDialog.NodeSelectType.None)
                    dialog.Show()
                    Dim check As Object = dialog.Controls.Find("IntrusiveFlagCheckBox", True).Single()
                    check.Checked = intrusive
                    Dim ok As Object = dialog.Controls.Find("OkButton", True).Single()
                    ok.PerformClick()
                End Using

                ZenneRixData.LoadAllData()
                Assert.Equal(intrusive, ZenneRixData.GetClientSettings().Main.AreFlagsIntrusive)
                ' The label page's default printer entry is stored as no printer name.
                Assert.True(String.IsNullOrEmpty(ZenneRixData.GetClientSettings().Receive.LabelPrinter))
            End Using
        End Sub
    End Class
End Namespace
