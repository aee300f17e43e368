Imports Elvetix.Resources.Core
Imports Xunit

Namespace Core
    Public Class ResourceValuesContextTests

        <Fact>
        Public Sub GetString_FormatsArguments_AndGivesMissingKeysBack()
            ' The context reads string resources from the assembly that holds RTemplate, for the
            ' "en" culture.
            Dim ctx = ResourceHelper.CreateResourceContext(GetType(Elvetix.DesktopClient.Resources.RTemplate).Assembly, Globalization.CultureInfo.GetCultureInfo("en"))

            ' The count argument is put into the stored text, so 3 becomes "All Files (3)".
            Assert.Equal("All Files (3)", ctx.GetString("all_files_count", 3))
            Assert.Equal("Add alert for Ada Lovelace", ctx.GetString("add_alert_for_blank", "Ada Lovelace"))
            ' A key with no entry comes back as the key itself rather than as null or an error.
            Assert.Equal("no_such_key", ctx.GetString("no_such_key"))
            ' The best-guess lookup is given display text rather than a key, and here returns
            ' "Clear all" with different capitalisation.
            Assert.Equal("Clear all", ctx.GetStringBestGuess("Clear All"))
            ' Text that matches nothing is returned unchanged.
            Assert.Equal("Not a key at all", ctx.GetStringBestGuess("Not a key at all"))
        End Sub

    End Class
End Namespace
