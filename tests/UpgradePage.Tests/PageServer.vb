Imports System.Diagnostics
Imports System.IO
Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports SqlServerStandIn
Imports Xunit

''' <summary>
''' Runs the program as README's start does, with the SQL Server stand-in in this process so that
''' each test sets its rows, and drives the upgrade page over HTTP.
''' </summary>
Public Class PageServer
    Implements IDisposable

    Public Const PageUrl As String = "http://127.0.0.1:8080/upgrades/reencrypt7580/step2.aspx"
    Public Shared ReadOnly Licensed As String() = {"Client Access Licenses", "20", Nothing}
    Public Shared ReadOnly Supported As String() = {"Annual Support", "20", "2099-12-31"}
    Public ReadOnly Root As String
    Public ReadOnly Database As New TdsServer(14330)
    Private ReadOnly site As Process
    Private ReadOnly standInVersion As String = Database.VersionText

    Public Sub New()
        Root = AppContext.BaseDirectory
        While Not File.Exists(Path.Combine(Root, "start"))
            Root = Path.GetDirectoryName(Root.TrimEnd("/"c))
        End While
        Database.Execute(File.ReadAllText(Path.Combine(Root, "src", "App_Data", "schema.sql")))
        Database.Start()
        site = Process.Start(New ProcessStartInfo("bash", {Path.Combine(Root, "start"), "--without-database"}))
        Using client As New HttpClient()
            For attempt As Integer = 1 To 240
                Try
                    Using response As HttpResponseMessage = client.GetAsync("http://127.0.0.1:8080/").Result
                        If response.StatusCode <> HttpStatusCode.BadGateway Then Exit For
                    End Using
                Catch ex As AggregateException
                End Try
                Threading.Thread.Sleep(500)
            Next
        End Using
    End Sub

    ''' <summary>Empties the tables and writes one settings row at the build given, with the licence rows given as (type, count, expiry).</summary>
    Public Sub SetRows(ByVal buildNo As String, ParamArray licences As String()())
        Database.VersionText = standInVersion
        Database.Execute("DELETE FROM [Licenses]; DELETE FROM [SystemSettings]; DROP TABLE IF EXISTS [syspublications];")
        Database.Execute("INSERT INTO [SystemSettings] VALUES ('7.5', @BuildNo, '5000', 'vector')", New Dictionary(Of String, Object) From {{"@BuildNo", buildNo}})
        For Each licence As String() In licences
            Database.Execute("INSERT INTO [Licenses] ([LicenseType], [RegistrationName], [NoLicenses], [SupportExpires]) VALUES (@Type, 'Tests', @Count, @Expires)",
                             New Dictionary(Of String, Object) From {{"@Type", licence(0)}, {"@Count", licence(1)}, {"@Expires", licence(2)}})
        Next
    End Sub

    ''' <summary>One column of the settings row.</summary>
    Public Function Setting(ByVal column As String) As String
        Return CStr(Database.Execute("SELECT [" & column & "] FROM [SystemSettings]")(0).Rows(0)(0))
    End Function

    ''' <summary>A new browser session that follows no redirects.</summary>
    Public Shared Function NewSession() As HttpClient
        Return New HttpClient(New HttpClientHandler With {.AllowAutoRedirect = False, .CookieContainer = New CookieContainer()})
    End Function

    ''' <summary>Posts the page back as its own NextUpgradeStep does: every input of the form, with UpgradeButton as the event target.</summary>
    Public Shared Function PressUpgradeButton(ByVal session As HttpClient, ByVal html As String) As HttpResponseMessage
        Dim fields As New Dictionary(Of String, String)
        For Each input As Match In Regex.Matches(html, "<input[^>]*>")
            Dim name As Match = Regex.Match(input.Value, "name=""([^""]*)""")
            Dim value As Match = Regex.Match(input.Value, "value=""([^""]*)""")
            If name.Success Then fields(name.Groups(1).Value) = WebUtility.HtmlDecode(value.Groups(1).Value)
        Next
        fields("__EVENTTARGET") = "UpgradeButton"
        Return session.PostAsync(PageUrl, New FormUrlEncodedContent(fields)).Result
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        site.Kill(True)
        site.WaitForExit()
    End Sub

End Class

<CollectionDefinition("page")>
Public Class PageCollection
    Implements ICollectionFixture(Of PageServer)
End Class
