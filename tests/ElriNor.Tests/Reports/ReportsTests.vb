Imports Elvetix.Contracts.Data.Asset
Imports Elvetix.Contracts.Data.Reports
Imports Elvetix.Desktop.WebClient.Legacy.Proxies
Imports Elvetix.Reports.Win.UI
Imports ElriNor.Core
Imports ElriNor.DataModels

Namespace Reports
    ''' <summary>
    ''' xUnit runs tests of one collection one after another. These tests need that because they
    ''' change shared state such as ZenneRixUiHelper.ClientType and AssetManifest.Current.
    ''' </summary>
    <Collection("Client")>
    Public Class ReportsTests

        ''' <summary>
        ''' Builds its own Receive manifest rather than using AssetManifest.Current. For each id it
        ''' sets AssetId, adds the item, then overwrites the Date of the new last entry. Example:
        ''' Submit(Now minus 10 days, "RPT-OLD") submits one item dated ten days back.
        ''' </summary>
        Private Shared Sub Submit(received As DateTime, ParamArray ids As String())
            Dim manifest As New AssetManifest With {.Mode = DesktopClientProcessType.Receive, .Status = "Received"}
            For Each id In ids
                manifest.AssetId = id
                Assert.Equal(InvalidManifestAddAssetReason.None, manifest.AddAsset())
                manifest(manifest.Count - 1).Date = received
            Next
            Assert.Equal(SubmitErrorReason.None, manifest.Submit())
        End Sub

        ''' <summary>
        ''' Builds one named report parameter; all given strings go into Values in the order passed.
        ''' </summary>
        Private Shared Function Value(name As String, ParamArray values As String()) As ReportParameterInputValue
            Dim v As New ReportParameterInputValue With {.Name = name}
            v.Values.AddRange(values)
            Return v
        End Function

        <Fact>
        Public Sub DateRangeReport_HoldsTheItemsSubmittedInTheRange_AndNoOthers()
            Using session As New UI.StandinSession()
                session.LogIn()
                Global.Elvetix.Core.Win.UI.ZenneRixUiHelper.ClientType = Global.Elvetix.Core.ZenneRixClientType.Speed
                Submit(DateTime.Now.AddDays(-10), "RPT-OLD")
                Submit(DateTime.Now, "RPT-NEW-1", "RPT-NEW-2")

                Dim std As New IntraStandardReportParameters(ZenneRixData.ProfileId)
                ' The first report file returned, files(0), is used for both renders below.
                Dim files = ElvetixDesktopServiceProxy.Instance.Service.GetReportFiles(1, std)
                ' The range runs from yesterday to today in yyyy-MM-dd form. Items dated now fall
                ' inside it, and RPT-OLD, ten days back, falls outside.
                Dim values = {Value("Status", "Received"), Value("FromDate", DateTime.Today.AddDays(-1).ToString("yyyy-MM-dd")), Value("ToDate", DateTime.Today.ToString("yyyy-MM-dd"))}

                ' Rendered here (the viewer's way) and on the server (the export's way).
                Dim local = ReportRunner.RenderSsrsReportLocally(files, std, values, ReportExportFormatType.Csv, True)
                Dim server = ZenneRixData.GenerateReport(files(0).Id, std, values, ReportExportFormatType.Csv, True)
                ' Both CSV outputs are decoded as UTF-8 and held to the same three checks, so the
                ' viewer path and the export path must agree.
                For Each body In {Global.System.Text.Encoding.UTF8.GetString(local.Data), Global.System.Text.Encoding.UTF8.GetString(server.Data)}
                    Assert.Contains("RPT-NEW-1", body)
                    Assert.Contains("RPT-NEW-2", body)
                    Assert.DoesNotContain("RPT-OLD", body)
                Next
            End Using
        End Sub

        <Fact>
        Public Sub ManifestReportAfterSubmit_ViewReport_OpensTheViewerWithTheManifestsItems()
            UI.StandinSession.WithMainPanel(
                Sub(panel, session)
                    Global.Elvetix.Core.Win.UI.ZenneRixUiHelper.ClientType = Global.Elvetix.Core.ZenneRixClientType.Speed
                    ' With the manifest report turned on for Receive and its format set to None,
                    ' the test expects the submit to open exactly one ReportViewerForm.
                    ZenneRixData.GetClientSettingsPerScreen(DesktopClientProcessType.Receive).ManifestReportEnabled = True
                    ZenneRixData.GetClientSettingsPerScreen(DesktopClientProcessType.Receive).ManifestReportFormat = ReportExportFormatType.None
                    AssetManifest.Current.Status = "Received"
                    AssetManifest.Current.AssetId = "RPT-VIEW-1"
                    Assert.Equal(InvalidManifestAddAssetReason.None, AssetManifest.Current.AddAsset())

                    Assert.Equal(SubmitErrorReason.None, AssetManifest.Current.Submit())

                    Using viewer = Application.OpenForms.OfType(Of SSRS.ReportViewerForm)().Single()
                        ' Declared as a Func before its body so the lambda can call itself. It
                        ' yields every descendant of a control, each parent before its children.
                        Dim all As Func(Of Control, IEnumerable(Of Control)) = Function(c) c.Controls.Cast(Of Control)().SelectMany(Function(x) {x}.Concat(all(x)))
                        Dim cells = all(viewer).OfType(Of DataGridView)().SelectMany(Function(g) g.Rows.Cast(Of DataGridViewRow)()).SelectMany(Function(r) r.Cells.Cast(Of DataGridViewCell)())
                        ' Equals(Object, Object) compares the cell value with the string without a
                        ' cast, so a value that is not a string simply does not match.
                        Assert.Contains(cells, Function(c) Equals(c.Value, "RPT-VIEW-1"))
                        viewer.Close()
                    End Using
                End Sub)
        End Sub

        <Fact>
        Public Sub ParameterDialog_RefusesAMissingRequiredParameter()
            Using session As New UI.StandinSession()
                Assert.True(Global.Elvetix.Core.Win.UI.LoginHelper.TryLogin(Nothing, session.Props, False))
                Global.Elvetix.Core.Win.UI.ZenneRixUiHelper.ClientType = Global.Elvetix.Core.ZenneRixClientType.Speed
                Dim std As New IntraStandardReportParameters(1)
                Dim files = ElvetixDesktopServiceProxy.Instance.Service.GetReportFiles(1, std)
                Using report = Global.TalriTia.Reports.Sql.Report.LoadReport(files(0).Data)
                    ' The handler is wired before the parameter definitions are created, so the
                    ' report can ask for data sets through ReportRunner.
                    report.DataSetRequired = AddressOf New ReportRunner.ReportDataSetHandler(True).DataSetRequired
                    Using control As New ReportParameterInputControl()
                        control.ReportParameterDefinitions = report.CreateReportParameterDefinitions()
                        control.ReportParameterInputValues = {Value("Status", "Received"), Value("FromDate", "2026-01-01")}
                        ' Status and FromDate without ToDate must fail. Once ToDate is given,
                        ' validation passes, which ties the refusal to the missing ToDate.
                        Assert.False(control.ValidateValues(False))
                        control.ReportParameterInputValues = {Value("ToDate", "2026-01-31")}
                        Assert.True(control.ValidateValues(False))
                    End Using
                End Using
            End Using
        End Sub

    End Class
End Namespace
