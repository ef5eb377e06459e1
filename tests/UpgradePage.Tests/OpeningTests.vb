Imports System.Net
Imports Xunit

''' <summary>The first load of the page: its labels and hidden fields, and the checks that may redirect.</summary>
<Collection("page")>
Public Class OpeningTests

    Private ReadOnly server As PageServer

    Public Sub New(ByVal server As PageServer)
        Me.server = server
    End Sub

    <Fact>
    Public Sub OpensThePagePastTheChecks()
        ' One licence row with 20 licences and no expiry, plus a support row expiring in 2099,
        ' clears every licence check.
        server.SetRows("7500", PageServer.Licensed, PageServer.Supported)

        Dim response = PageServer.NewSession().GetAsync(PageServer.PageUrl).Result
        Dim html As String = response.Content.ReadAsStringAsync().Result

        Assert.Equal(HttpStatusCode.OK, response.StatusCode)
        ' The first label shows the current build (7500) and the second shows 7580, the build this
        ' page upgrades to.
        Assert.Contains(">Version 7.5 (Build 7500)</span>", html)
        Assert.Contains(">Version 7.5 (Build 7580)</span>", html)
        ' Both hidden fields start at the current build; later posts send them back through
        ' PressUpgradeButton.
        Assert.Matches("value=""7500"" name=""UpgradeBuildNo""", html)
        Assert.Matches("value=""7500"" name=""OldBuildNo""", html)
        ' With no syspublications table and a build above 7392, neither the replication notice nor
        ' the PowerShell alert appears.
        Assert.DoesNotContain("SchemaNotificationDiv", html)
        Assert.DoesNotContain("alert(", html)
    End Sub

    <Theory>
    <InlineData("no licences", "/error/recordnotfound.aspx")>
    <InlineData("no support", "/error/annualsupportexpired.aspx")>
    <InlineData("expired support", "/error/annualsupportexpired.aspx")>
    <InlineData("five licences", Nothing)>
    Public Sub LicenceCheckRedirects(ByVal rows As String, ByVal expected As String)
        ' No licence rows go to recordnotfound, and a missing or past support row goes to
        ' annualsupportexpired, but five licences with no support row open the page with no
        ' redirect.
        Select Case rows
            Case "no licences" : server.SetRows("7500")
            Case "no support" : server.SetRows("7500", PageServer.Licensed)
            Case "expired support" : server.SetRows("7500", PageServer.Licensed, {"Annual Support", "20", "2000-01-01"})
            Case "five licences" : server.SetRows("7500", {"Client Access Licenses", "5", Nothing})
        End Select

        Dim response = PageServer.NewSession().GetAsync(PageServer.PageUrl).Result

        ' Without a redirect Location is Nothing, and the ?. operator yields Nothing to match the
        ' last case.
        Assert.Equal(expected, response.Headers.Location?.OriginalString)
    End Sub

    <Fact>
    Public Sub SqlServer2005IsSentToItsErrorPage()
        server.SetRows("7500", PageServer.Licensed, PageServer.Supported)
        server.Database.VersionText = "Microsoft SQL Server 2005 - 9.00.5000.00 (X64)"

        Dim response = PageServer.NewSession().GetAsync(PageServer.PageUrl).Result

        Assert.Equal("/error/sql2005.aspx", response.Headers.Location?.OriginalString)
    End Sub

    <Fact>
    Public Sub BuildBelow7393IsWarnedAboutPowerShell()
        ' 7392 is the highest build still below the 7393 named in the alert.
        server.SetRows("7392", PageServer.Licensed, PageServer.Supported)

        Dim html As String = PageServer.NewSession().GetStringAsync(PageServer.PageUrl).Result

        Assert.Contains("alert(""Please Note: Build 7393 and above requires PowerShell 4.0 or above installed on your web server.\n\n", html)
    End Sub

    <Theory>
    <InlineData("7500", True)>
    <InlineData("7580", False)>
    Public Sub ReplicationShowsTheNoticeOnlyForALaterSchemaBuild(ByVal buildNo As String, ByVal shown As Boolean)
        server.SetRows(buildNo, PageServer.Licensed, PageServer.Supported)
        ' SetRows drops this table again, so it exists only here; the notice shows at 7500 but not
        ' at 7580.
        server.Database.Execute("CREATE TABLE [syspublications] ([name] NVARCHAR(100))")

        Dim html As String = PageServer.NewSession().GetStringAsync(PageServer.PageUrl).Result

        Assert.Equal(shown, html.Contains("id=""SchemaNotificationDiv"""))
    End Sub

End Class
