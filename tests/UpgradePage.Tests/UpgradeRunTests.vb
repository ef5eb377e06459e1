Imports System.IO
Imports System.Net.Http
Imports Xunit

''' <summary>Presses of the hidden UpgradeButton, each moving the database one build step forward.</summary>
<Collection("page")>
Public Class UpgradeRunTests

    ''' <summary>
    ''' Shared fixture; the site, database and upgrade log persist across tests in the collection.
    ''' </summary>
    Private ReadOnly server As PageServer

    Public Sub New(ByVal server As PageServer)
        Me.server = server
    End Sub

    ''' <summary>
    ''' An absent log reads as "", so callers can take its Length before the first upgrade writes
    ''' it.
    ''' </summary>
    Private Function UpgradeLog() As String
        Dim logFile As String = Path.Combine(server.Root, "src", "App_Data", "upgrade.log")
        Return If(File.Exists(logFile), File.ReadAllText(logFile), "")
    End Function

    <Fact>
    Public Sub RunsFrom7500Through7580ToUpgradeComplete()
        server.SetRows("7500", PageServer.Licensed, PageServer.Supported)
        ' This stale stylesheet must survive every build step and be gone only after the final
        ' press.
        Dim oldFile As String = Path.Combine(server.Root, "src", "App_Themes", "stylesheet.css")
        Directory.CreateDirectory(Path.GetDirectoryName(oldFile))
        File.WriteAllText(oldFile, "obsolete")
        ' Log entries from earlier tests stay in the file, so assertions look only past this
        ' offset.
        Dim logBefore As Integer = UpgradeLog().Length
        Dim session As HttpClient = PageServer.NewSession()
        Dim html As String = session.GetStringAsync(PageServer.PageUrl).Result

        ' Each press advances exactly one step, so BuildNo must equal each build in turn, with
        ' Started and completed lines in the log.
        For Each build As String In {"7507", "7515", "7531", "7535", "7537", "7539", "7551", "7580"}
            ' Feeding back the previous response keeps the hidden fields in step with the server.
            html = PageServer.PressUpgradeButton(session, html).Content.ReadAsStringAsync().Result
            Assert.Contains("NextUpgradeStep();", html)
            Assert.Equal(build, server.Setting("BuildNo"))
            Assert.Contains("Build " & build & " Upgrade Started." & Environment.NewLine, UpgradeLog().Substring(logBefore))
            Assert.Contains("Build " & build & " completed successfully." & Environment.NewLine, UpgradeLog().Substring(logBefore))
        Next
        Assert.True(File.Exists(oldFile))

        ' After 7580 the next press reports completion with the old build 7500, asks for no
        ' further step and deletes the stale file.
        html = PageServer.PressUpgradeButton(session, html).Content.ReadAsStringAsync().Result

        Assert.Contains("UpgradeComplete('7500');", html)
        Assert.DoesNotContain("NextUpgradeStep();", html)
        Assert.False(File.Exists(oldFile))
    End Sub

    ''' <summary>
    ''' From 5105 one press reaches 5110 and leaves MobileBuildNo at the 5000 that SetRows writes;
    ''' from 6200 it reaches 6215 and sets MobileBuildNo to 6215.
    ''' </summary>
    <Theory>
    <InlineData("5105", "5110", "5000")>
    <InlineData("6200", "6215", "6215")>
    Public Sub PressRunsTheStepThatTheCaseBoundsChoose(ByVal fromBuild As String, ByVal toBuild As String, ByVal mobileBuild As String)
        server.SetRows(fromBuild, PageServer.Licensed, PageServer.Supported)
        Dim session As HttpClient = PageServer.NewSession()
        Dim html As String = session.GetStringAsync(PageServer.PageUrl).Result

        PageServer.PressUpgradeButton(session, html).Dispose()

        Assert.Equal(toBuild, server.Setting("BuildNo"))
        Assert.Equal(mobileBuild, server.Setting("MobileBuildNo"))
    End Sub

    <Fact>
    Public Sub PressWithNoBuildInTheSessionGoesHome()
        server.SetRows("7500", PageServer.Licensed, PageServer.Supported)
        Dim html As String = PageServer.NewSession().GetStringAsync(PageServer.PageUrl).Result
        ' Settings are emptied after the page loads, and the post comes from a fresh session
        ' without the first GET's cookies, which redirects home.
        server.Database.Execute("DELETE FROM [SystemSettings]")

        Dim response = PageServer.PressUpgradeButton(PageServer.NewSession(), html)

        Assert.Equal("/", response.Headers.Location?.OriginalString)
    End Sub

End Class
