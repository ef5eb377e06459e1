' Runs one stage of a step-by-step database upgrade as a series of postbacks. On first load it
' refuses SQL Server 2005, checks the support licence and flags pending schema changes on
' replicated databases. After that, each click of the upgrade button applies exactly one build's
' changes and records the new build number. The build number travels between requests in the
' UpgradeBuildNo textbox, refreshed from the session after each step, while OldBuildNo keeps the
' starting build for the completion call. Every click registers a NextUpgradeStep client call; at
' build 7580 or above the final branch deletes obsolete files and registers UpgradeComplete
' instead.
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.Configuration
Imports System.Data
Imports System.Configuration
Imports System.IO
Imports System.Security.Principal
Imports Telerik.Web.UI
Imports Passwordstate

''' <summary>
''' The page holds no state in fields between requests. Everything the upgrade loop needs across
''' postbacks lives in session values and in the posted text of the UpgradeBuildNo and OldBuildNo
''' textboxes.
''' </summary>
Public Class upgrades_reencrypt7580_step2
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Receives the CSS text from Common.ReturnCSSStyling on first load only; postbacks keep it
    ''' through the control's view state.
    ''' </summary>
    Protected WithEvents litHead As Global.System.Web.UI.WebControls.Literal
    Protected WithEvents RadCodeBlock1 As Global.Telerik.Web.UI.RadCodeBlock
    Protected WithEvents Head1 As Global.System.Web.UI.HtmlControls.HtmlHead
    Protected WithEvents RadScriptManager1 As Global.Telerik.Web.UI.RadScriptManager
    Protected WithEvents RadAjaxManager1 As Global.Telerik.Web.UI.RadAjaxManager
    Protected WithEvents PasswordstateLogo As Global.System.Web.UI.HtmlControls.HtmlImage
    Protected WithEvents Image2 As Global.System.Web.UI.WebControls.Image
    Protected WithEvents CurrentBuildLabel As Global.System.Web.UI.WebControls.Label
    Protected WithEvents ProposedBuildLabel As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Hidden unless CheckDatabaseReplicationExists finds both a replicated database and at least
    ''' one schema-changing build above the current one.
    ''' </summary>
    Protected WithEvents SchemaNotificationDiv As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents RadTabStrip1 As Global.Telerik.Web.UI.RadTabStrip
    Protected WithEvents UpgradeProgress As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents UpgradePage As Global.Telerik.Web.UI.RadPageView
    Protected WithEvents RadMultiPage1 As Global.Telerik.Web.UI.RadMultiPage
    Protected WithEvents StatusLabel As Global.System.Web.UI.WebControls.Label
    Protected WithEvents loadingImage1 As Global.System.Web.UI.WebControls.Image
    Protected WithEvents BeginUpgradeButton As Global.System.Web.UI.WebControls.LinkButton
    Protected WithEvents UpgradeDiv As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents UpgradeButton As Global.System.Web.UI.WebControls.LinkButton
    Protected WithEvents UpgradeValid As Global.System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' Acts as the loop counter of the whole upgrade. UpgradeButton_Click reads it to choose the
    ''' next step and rewrites it from the session afterwards. A session reset during the run
    ''' therefore does not lose the position.
    ''' </summary>
    Protected WithEvents UpgradeBuildNo As Global.System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' Written once on first load and read only in the completion branch, so the client is told
    ''' which build the run started from even after many steps have moved UpgradeBuildNo forward.
    ''' </summary>
    Protected WithEvents OldBuildNo As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents PopUpMessage As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    ''' <summary>
    ''' Win32 LogonUser via P/Invoke. It returns nonzero on success and writes the new token handle
    ''' into phToken, which is why that parameter is ByRef. dwLogonType takes one of the
    ''' LOGON32_LOGON_* values below and dwLogonProvider one of the LOGON32_PROVIDER_* values.
    ''' </summary>
    Declare Function LogonUser Lib "advapi32.DLL" (ByVal lpszUserName As [String], ByVal lpszDomain As [String], ByVal lpszPassword As [String], ByVal dwLogonType As Integer, ByVal dwLogonProvider As Integer, ByRef phToken As IntPtr) As Integer

    ' Logon types.
    Public Const LOGON32_LOGON_INTERACTIVE As Integer = 2
    Public Const LOGON32_LOGON_NETWORK As Integer = 3
    Public Const LOGON32_LOGON_BATCH As Integer = 4
    Public Const LOGON32_LOGON_SERVICE As Integer = 5
    Public Const LOGON32_LOGON_UNLOCK As Integer = 7
    Public Const LOGON32_LOGON_NETWORK_CLEARTEXT As Integer = 8
    Public Const LOGON32_LOGON_NEW_CREDENTIALS As Integer = 9

    ' Specifies a logon provider. Use the LOGON32_PROVIDER_DEFAULT to use the Negotiate logon provider, which is recommended.  
    Public Const LOGON32_PROVIDER_DEFAULT As Integer = 0
    Public Const LOGON32_PROVIDER_WINNT35 As Integer = 1
    Public Const LOGON32_PROVIDER_WINNT40 As Integer = 2
    Public Const LOGON32_PROVIDER_WINNT50 As Integer = 3

    ''' <summary>
    ''' On the first request it runs the checks in a fixed order: SQL version, licence, build
    ''' fields, the build 7393 alert, the session guard and then replication. Two of these can end
    ''' the request with a redirect. Postbacks from the upgrade button skip all checks. Both
    ''' branches set Server.ScriptTimeout, which is in seconds, so each single-step postback gets
    ''' the 3600-second limit and not only the first load.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        If Not Page.IsPostBack Then

            ' Session values are concatenated as they are; a missing value renders as empty text,
            ' giving for example "Version  (Build )".
            CurrentBuildLabel.Text = "Version " & Session("Version") & " (Build " & Session("BuildNo") & ")"
            ProposedBuildLabel.Text = "Version " & Session("ProposedVersion") & " (Build " & Session("ProposedBuildNo") & ")"
            ' The leading NewLine keeps the injected styles on their own line in the head markup.
            litHead.Text = Environment.NewLine + Common.ReturnCSSStyling()

            ' Runs first because on a 2005 server it redirects with endResponse True, so no later
            ' check or database work happens for that request.
            CheckIfSQL2005()

            ' This check can redirect with endResponse False when no client access licence row
            ' exists. In that case Page_Load carries on through the remaining steps before the
            ' browser follows the redirect.
            CheckValidAnnualSupportLicense()

            ' Both fields start from the same session value. A session BuildNo of "7540" becomes
            ' the text "7540" in both; only UpgradeBuildNo moves as steps complete.
            UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))
            OldBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))  ' We store this in a textbox in case the web session gets reset during the upgrade process. Needed for the Run Post Upgrade Scripts button

            ' With a current build of 7380 the alert is shown; at 7393 or higher it is not. The
            ' "\n\n" sequences are JavaScript escapes inside the alert text, not VB line breaks.
            If CInt(HttpContext.Current.Session("BuildNo")) < 7393 Then
                RadAjaxManager1.Alert("Please Note: Build 7393 and above requires PowerShell 4.0 or above installed on your web server.\n\n" &
                                      "Please ensure this is installed before proceeding, otherwise you will experience a 'Runtime Error' after the upgrade completes.\n\n" &
                                      "You can return to this page after installing PowerShell and continue with the upgrade.")
            End If

            ' Stops them from running the upgrader more than once if an automatic post back because of a web session timeout
            If HttpContext.Current.Session("BuildNo") = "" Then
                ' In VB a missing session value compares equal to "", so a lost session sends the
                ' browser to the site root. Redirect without a second argument ends the response,
                ' so nothing below runs.
                Response.Redirect("/")
            End If

            ' Has its own Try block, so a failure here is logged and the page still renders; only
            ' SchemaNotificationDiv depends on its result.
            CheckDatabaseReplicationExists()

            ' Set timeout to 60 minutes
            Server.ScriptTimeout = "3600"
            Dim runtimeSection As New HttpRuntimeSection()
            runtimeSection.ExecutionTimeout = TimeSpan.FromMinutes(60)

        Else

            ' Set timeout to 60 minutes
            Server.ScriptTimeout = "3600"
            Dim runtimeSection As New HttpRuntimeSection()
            runtimeSection.ExecutionTimeout = TimeSpan.FromMinutes(60)

        End If

    End Sub

    Sub CheckIfSQL2005()

        Dim cmd As SqlCommand
        Dim conn As SqlConnection
        Dim dtrReader As SqlDataReader
        Dim strSQLQuery, strConnectionString As String
        Dim SQL2005Installed As Boolean = False

        ' SqlClient takes the shared connection string as it is, with no provider clause.
        strConnectionString = ConfigurationManager.ConnectionStrings("PasswordstateConnectionString").ConnectionString
        conn = New SqlConnection(strConnectionString)
        conn.Open()

        strSQLQuery = "SELECT @@VERSION AS Version"

        cmd = New SqlCommand(strSQLQuery, conn)
        ' @@VERSION yields a single row, so the loop below reads one value. The HasRows test only
        ' guards the empty case.
        dtrReader = cmd.ExecuteReader()

        If dtrReader.HasRows Then

            While dtrReader.Read()

                If dtrReader.Item("Version").ToString.ToLower.Contains("sql server 2005") Then
                    SQL2005Installed = True
                End If

            End While
        End If

        ' The reader, command and connection are disposed before the redirect. Response.Redirect
        ' with True ends the request by aborting the thread, so any cleanup placed after it would
        ' be skipped.
        dtrReader.Dispose()
        cmd.Dispose()
        conn.Dispose()

        ' Only a positive match redirects; any other server version falls through and Page_Load
        ' continues.
        If SQL2005Installed = True Then
            Response.Redirect("/error/sql2005.aspx", True)
        End If

    End Sub

    ''' <summary>
    ''' Asks the database whether the syspublications table exists. OBJECT_ID with type 'U' returns
    ''' non-null only for a user table of that name in the current database, which SQL Server keeps
    ''' for databases published for replication. When it exists, the build list from
    ''' QuerySchemaBuildChanges is filtered against the session build, and any later entry reveals
    ''' the notification div. Every exception is caught, so this method never stops the page.
    ''' </summary>
    Sub CheckDatabaseReplicationExists()

        Dim strErrorRedirectPage As String = ""
        Dim strTestDatabaseName As String
        Dim strTestDatabaseServer As String
        Dim ReplicationExists As Boolean = False

        Try

            Dim txtConnectionString As String
            Dim SqlCmd As SqlCommand
            Dim txtSqlQuery As String
            Dim SqlConn As SqlConnection
            Dim SqlReader As SqlDataReader

            txtConnectionString = ConfigurationManager.ConnectionStrings("PasswordstateConnectionString").ConnectionString
            SqlConn = New SqlConnection(txtConnectionString)
            SqlConn.Open()

            Dim sqlConSB As New SqlConnectionStringBuilder
            sqlConSB.ConnectionString = ConfigurationManager.ConnectionStrings("PasswordstateConnectionString").ConnectionString
            strTestDatabaseServer = sqlConSB.DataSource
            strTestDatabaseName = sqlConSB.InitialCatalog

            ' Built as one batch so the IF runs on the server and always returns exactly one row,
            ' with 1 or 0 in ReplicationExists.
            txtSqlQuery = "IF OBJECT_ID('syspublications', 'U') IS NOT NULL "
            txtSqlQuery += "SELECT 1 AS ReplicationExists "
            txtSqlQuery += "ELSE "
            txtSqlQuery += "SELECT 0 AS ReplicationExists"

            SqlCmd = New SqlCommand(txtSqlQuery, SqlConn)
            SqlReader = SqlCmd.ExecuteReader()

            If SqlReader.HasRows Then

                While SqlReader.Read()

                    ' The integer result converts implicitly to Boolean: 1 becomes True and 0
                    ' becomes False. With one row returned, the loop body runs once.
                    ReplicationExists = SqlReader.Item("ReplicationExists")

                End While

            End If
            SqlReader.Dispose()
            SqlCmd.Dispose()
            SqlConn.Dispose()

            ' Only replicated databases go on to the schema-build lookup; for others the div stays
            ' hidden and nothing more is queried.
            If ReplicationExists Then

                Dim SchemaUpgradeNeededExist As Boolean = False

                ' First of all, check to see if there are any new tables/columns/etc. that requires a database schema update
                Dim SchemaUpgrades As DataTable = QuerySchemaBuildChanges()

                ' The filter text is built from the session build. For a database at build 7500
                ' the rows 7507, 7551 and 7580 match, so the flag is set and the div shown. At
                ' 7580 nothing matches. Any single matching row is enough; the loop only sets a
                ' flag.
                For Each SchemaRow As DataRow In SchemaUpgrades.Select("BuildNo > " & Session("BuildNo"))
                    SchemaUpgradeNeededExist = True
                Next

                If SchemaUpgradeNeededExist Then
                    SchemaNotificationDiv.Visible = True
                End If

            End If

        Catch ex As Exception

            ' Compares the whole message text to a fixed literal; any other exception stores its
            ' message and stack trace under the ErrorCode and stacktrace session keys, writes a
            ' debug entry and returns normally.
            If ex.Message = "RedirectException" Then
                Response.Redirect(strErrorRedirectPage, True)
                Exit Sub
            Else
                HttpContext.Current.Session("ErrorCode") = ex.Message
                HttpContext.Current.Session("stacktrace") = ex.StackTrace
                Common.AddDebugInfoData("General Error", "Error Code = " & ex.Message & ", StackTrace = " & ex.StackTrace, "Error")
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Returns a one-column table listing the builds that carry database schema changes, in
    ''' ascending order. Columns.Add with only a name creates a String column, so the values are
    ''' held as text. CheckDatabaseReplicationExists is the only caller shown and filters it with
    ''' DataTable.Select. A new schema-changing build needs a row added here.
    ''' </summary>
    Function QuerySchemaBuildChanges() As DataTable

        Dim SchemaTable As DataTable = New DataTable

        SchemaTable.Columns.Add("BuildNo")
        SchemaTable.Rows.Add("6000")
        SchemaTable.Rows.Add("6057")
        SchemaTable.Rows.Add("6080")
        SchemaTable.Rows.Add("6133")
        SchemaTable.Rows.Add("6165")
        SchemaTable.Rows.Add("6215")   ' actually in database upgrade for API version 6.2 (6219)
        SchemaTable.Rows.Add("6226")
        SchemaTable.Rows.Add("6231")
        SchemaTable.Rows.Add("6242")
        SchemaTable.Rows.Add("6300")  ' and also 6308... which is version 6.3
        SchemaTable.Rows.Add("6330")
        SchemaTable.Rows.Add("6350")
        SchemaTable.Rows.Add("7000")
        SchemaTable.Rows.Add("7019")
        SchemaTable.Rows.Add("7033")
        SchemaTable.Rows.Add("7059")     'update for 7062 is a code change only
        SchemaTable.Rows.Add("7077")
        SchemaTable.Rows.Add("7105")
        SchemaTable.Rows.Add("7120")   '  actually in database upgrade for API version 7.2 (7123...  because of SharedSplunkLog, etc
        SchemaTable.Rows.Add("7185")
        SchemaTable.Rows.Add("7223")
        SchemaTable.Rows.Add("7243")
        SchemaTable.Rows.Add("7253")
        SchemaTable.Rows.Add("7273")
        SchemaTable.Rows.Add("7301")
        SchemaTable.Rows.Add("7393")
        SchemaTable.Rows.Add("7422")
        SchemaTable.Rows.Add("7434")
        SchemaTable.Rows.Add("7476")
        SchemaTable.Rows.Add("7507")
        SchemaTable.Rows.Add("7551")
        SchemaTable.Rows.Add("7580")

        Return SchemaTable

    End Function

    ''' <summary>
    ''' Reads licence rows through a SqlDataSource, whose Select in its default DataSet mode returns
    ''' a DataView. Client access licence rows are copied into CALDatatable first. If none exist,
    ''' the request goes to the record-not-found page. For each licence whose NoLicenses is not 5 or
    ''' 10, the Annual Support rows are loaded. The request then ends at the support-expired page
    ''' when there are none, when an expiry is blank, or when one lies before
    ''' Common.GetCurrentDateTime.
    ''' </summary>
    Sub CheckValidAnnualSupportLicense()

        ' Passing Nothing builds select arguments with no sort expression, so rows come back in
        ' whatever order the query returns them.
        Dim args As DataSourceSelectArguments = New DataSourceSelectArguments(Nothing)
        Dim view As DataView = Nothing
        Dim SqlCommand As String = ""
        Dim SqlDataSource1 As New SqlDataSource
        SqlDataSource1.ConnectionString = ConfigurationManager.ConnectionStrings("PasswordstateConnectionString").ConnectionString
        Dim CALDatatable As DataTable = New DataTable
        CALDatatable.Columns.Add("LicenseID")
        CALDatatable.Columns.Add("LicenseType")
        CALDatatable.Columns.Add("RegistrationName")
        CALDatatable.Columns.Add("NoLicenses")
        CALDatatable.Columns.Add("SupportExpires")
        CALDatatable.Columns.Add("RegistrationKey")

        Dim ASDatatable As DataTable = New DataTable
        ASDatatable.Columns.Add("LicenseID")
        ASDatatable.Columns.Add("LicenseType")
        ASDatatable.Columns.Add("RegistrationName")
        ASDatatable.Columns.Add("NoLicenses")
        ASDatatable.Columns.Add("SupportExpires")
        ASDatatable.Columns.Add("RegistrationKey")

        ' Fixed SQL with no parameters; the licence type is a literal, not user input.
        SqlCommand = "SELECT * FROM [Licenses] "
        SqlCommand += "WHERE LicenseType = 'Client Access Licenses'"

        SqlDataSource1.SelectCommand = SqlCommand
        view = CType(SqlDataSource1.Select(args), DataView)

        For Each Row As DataRowView In view

            ' ToString turns a DBNull in the text columns into an empty string. SupportExpires and
            ' the ID columns are copied unconverted, so a NULL expiry still reaches the
            ' empty-string test further down.
            CALDatatable.Rows.Add(Row.Item("LicenseID"),
                                  Row.Item("LicenseType"),
                                  Row.Item("RegistrationName").ToString,
                                  Row.Item("NoLicenses").ToString,
                                  Row.Item("SupportExpires"),
                                  Row.Item("RegistrationKey").ToString)

        Next

        ' FunctionCall records the page path and current method name for the error page to show.
        ' Redirect with False does not end the request, so the method falls through to the Dispose
        ' calls and back into Page_Load.
        If CALDatatable.Rows.Count = 0 Then
            HttpContext.Current.Session("FunctionCall") = "Page = " & Me.Page.Request.Url.AbsolutePath & ", Method = " & System.Reflection.MethodInfo.GetCurrentMethod().Name.ToString
            Response.Redirect("/error/recordnotfound.aspx", False)
        Else

            For Each CALRow As DataRow In CALDatatable.Rows

                ' Option Strict is off, so the text is converted to a number for these
                ' comparisons. "5" or "10" skips the support check entirely, while "25" triggers
                ' it. Both comparisons are evaluated because And does not short-circuit.
                If CALRow.Item("NoLicenses").ToString <> 5 And CALRow.Item("NoLicenses").ToString <> 10 Then  ' nobody using STANDARD licensing mode

                    SqlCommand = "SELECT * FROM [Licenses] "
                    SqlCommand += "WHERE LicenseType = 'Annual Support'"

                    SqlDataSource1.SelectCommand = SqlCommand
                    ' The same SqlDataSource is reused with only its SelectCommand changed; the
                    ' connection string set above still applies.
                    view = CType(SqlDataSource1.Select(args), DataView)

                    ' Rows are appended to ASDatatable each time a qualifying licence row is
                    ' processed. With two such licences the Annual Support rows appear twice, and
                    ' every copy is checked the same way.
                    For Each Row As DataRowView In view

                        ASDatatable.Rows.Add(Row.Item("LicenseID"),
                                             Row.Item("LicenseType"),
                                             Row.Item("RegistrationName").ToString,
                                             Row.Item("NoLicenses").ToString,
                                             Row.Item("SupportExpires"),
                                             Row.Item("RegistrationKey").ToString)

                    Next

                    ' Redirect without a second argument ends the request, so having no Annual
                    ' Support row at all stops the upgrade page immediately.
                    If ASDatatable.Rows.Count = 0 Then
                        Response.Redirect("/error/annualsupportexpired.aspx")
                    Else

                        For Each ASRow As DataRow In ASDatatable.Rows

                            If ASDatatable.Rows.Count = 0 Then
                                HttpContext.Current.Session("FunctionCall") = "Page = " & Me.Page.Request.Url.AbsolutePath & ", Method = " & System.Reflection.MethodInfo.GetCurrentMethod().Name.ToString
                                Response.Redirect("/error/recordnotfound.aspx", False)
                            Else

                                ' Covers both an empty stored value and a NULL copied from the
                                ' database, since either gives "" here; both are treated as
                                ' expired.
                                If ASRow.Item("SupportExpires").ToString = "" Then
                                    Response.Redirect("/error/annualsupportexpired.aspx")
                                Else

                                    ' The comparison is strictly less-than. An expiry one day
                                    ' before the value from Common.GetCurrentDateTime redirects,
                                    ' while an expiry equal to it lets the page continue. CDate
                                    ' throws if the stored text is not a date.
                                    If CDate(ASRow.Item("SupportExpires")) < Common.GetCurrentDateTime() Then
                                        Response.Redirect("/error/annualsupportexpired.aspx")
                                    End If

                                End If

                            End If

                        Next

                    End If

                End If

            Next

        End If

        ' Reached only when no ending redirect fired, that is when every checked support row is
        ' present and unexpired, or no licence needed the check.
        CALDatatable.Dispose()
        ASDatatable.Dispose()

    End Sub

    ''' <summary>
    ''' Performs exactly one upgrade step per postback. The build in UpgradeBuildNo picks a Select
    ''' Case branch, which logs a start line, runs that build's update routine and records the new
    ''' version and build. The textbox is then refreshed from the session. A NextUpgradeStep startup
    ''' script is registered for the client at the end. When the build is already at 7580 or above,
    ''' the branch instead removes old files and registers UpgradeComplete.
    ''' </summary>
    Protected Sub UpgradeButton_Click(sender As Object, e As EventArgs) Handles UpgradeButton.Click

        ' Same guard as on first load. An expired session compares equal to "" and the browser is
        ' sent to the site root before any upgrade work starts.
        If HttpContext.Current.Session("BuildNo") = "" Then
            Response.Redirect("/")
        End If

        Dim strScript As String = ""
        Dim UpgradeBuildNumber As Integer = 0
        Dim CurrentBuildNumber As Integer = 0

        ' The textbox, not the session, picks the step. Text is converted implicitly to Integer,
        ' so "7540" becomes 7540 and non-numeric text throws.
        UpgradeBuildNumber = UpgradeBuildNo.Text  ' We store this in a textbox in case the web session gets reset during the upgrade process

        ' Every step, including the final one, starts after a half-second pause.
        Threading.Thread.Sleep(500)

        ' Runs before the step for any build below 7580. This includes the 7551 to 7579 range
        ' whose branch is the 7580 re-encryption step, so the old initialisation vector is queried
        ' before Build_7580_Updates. At 7580 or above it is skipped.
        If UpgradeBuildNumber < 7580 Then
            UpgradePre7580.QueryOldInitialisationVector()
        End If

        ' Cases are tested top to bottom and the first true one wins, so the bounds must stay in
        ' ascending order. A build of 7540 fails every earlier test and matches "Is < 7551",
        ' running the 7551 step. A build of 5101 matches "Is < 5102". A new step belongs just
        ' before Case Else with a bound above the previous one.
        Select Case UpgradeBuildNumber

            ' Each branch follows the same pattern: log the start, apply the build's changes, call
            ' UpdateBuildNo with version and build, then copy the session BuildNo into the
            ' textbox. If the session value did not advance, the next postback selects this same
            ' branch again.
            Case Is < 5100
                UpgradePre7580.UpdateUpgradeLogFile("Build 5100 Upgrade Started.")
                UpgradePre7580.Apply_Build_5100_Updates()
                UpgradePre7580.UpdateBuildNo("5.1", "5100")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 5102
                UpgradePre7580.UpdateUpgradeLogFile("Build 5102 Upgrade Started.")
                UpgradePre7580.Apply_Build_5102_Updates()
                UpgradePre7580.UpdateBuildNo("5.1", "5102")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 5110
                UpgradePre7580.UpdateUpgradeLogFile("Build 5110 Upgrade Started.")
                UpgradePre7580.Apply_Build_5110_Updates()
                UpgradePre7580.UpdateBuildNo("5.1", "5110")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 5115
                UpgradePre7580.UpdateUpgradeLogFile("Build 5115 Upgrade Started.")
                UpgradePre7580.Apply_Build_5115_Updates()
                UpgradePre7580.UpdateBuildNo("5.1", "5115")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 5116
                UpgradePre7580.UpdateUpgradeLogFile("Build 5116 Upgrade Started.")
                UpgradePre7580.Apply_Build_5116_Updates()
                UpgradePre7580.UpdateBuildNo("5.1", "5116")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 5118
                UpgradePre7580.UpdateUpgradeLogFile("Build 5118 Upgrade Started.")
                UpgradePre7580.Apply_Build_5118_Updates()
                UpgradePre7580.UpdateBuildNo("5.1", "5118")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 5137
                UpgradePre7580.UpdateUpgradeLogFile("Build 5137 Upgrade Started.")
                UpgradePre7580.Apply_Build_5137_Updates()
                UpgradePre7580.UpdateBuildNo("5.1", "5137")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 5200
                UpgradePre7580.UpdateUpgradeLogFile("Build 5200 Upgrade Started.")
                UpgradePre7580.Apply_Build_5200_Updates()
                UpgradePre7580.UpdateBuildNo("5.2", "5200")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            ' Branches without an update routine only write the start and completion lines to the
            ' upgrade log and move the recorded build number forward.
            Case Is < 5203
                UpgradePre7580.UpdateUpgradeLogFile("Build 5203 Upgrade Started.")
                UpgradePre7580.UpdateUpgradeLogFile("Build 5203 completed successfully.")
                UpgradePre7580.UpdateBuildNo("5.2", "5203")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 5210
                UpgradePre7580.UpdateUpgradeLogFile("Build 5210 Upgrade Started.")
                UpgradePre7580.UpdateUpgradeLogFile("Build 5210 completed successfully.")
                UpgradePre7580.UpdateBuildNo("5.2", "5210")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 5300
                UpgradePre7580.UpdateUpgradeLogFile("Build 5300 Upgrade Started.")
                UpgradePre7580.Apply_Build_5300_Updates()
                UpgradePre7580.UpdateBuildNo("5.3", "5300")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 5302
                UpgradePre7580.UpdateUpgradeLogFile("Build 5302 Upgrade Started.")
                UpgradePre7580.UpdateUpgradeLogFile("Build 5302 completed successfully.")
                UpgradePre7580.UpdateBuildNo("5.3", "5302")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 5400
                ' A three-second pause runs before the step here and at the 6000, 6300 and 7000
                ' boundaries; other branches start straight away.
                Threading.Thread.Sleep(3000)
                UpgradePre7580.UpdateUpgradeLogFile("Build 5400 Upgrade Started.")
                UpgradePre7580.Build_5400_Updates()
                UpgradePre7580.UpdateBuildNo("5.4", "5400")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 5401
                UpgradePre7580.UpdateUpgradeLogFile("Build 5401 Upgrade Started.")
                UpgradePre7580.Build_5401_Updates()
                UpgradePre7580.UpdateBuildNo("5.4", "5401")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 5402
                UpgradePre7580.UpdateUpgradeLogFile("Build 5402 Upgrade Started.")
                UpgradePre7580.Build_5402_Updates()
                UpgradePre7580.UpdateBuildNo("5.4", "5402")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 5410
                UpgradePre7580.UpdateUpgradeLogFile("Build 5410 Upgrade Started.")
                UpgradePre7580.UpdateUpgradeLogFile("Build 5410 completed successfully.")
                UpgradePre7580.UpdateBuildNo("5.4", "5410")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 5416
                UpgradePre7580.UpdateUpgradeLogFile("Build 5416 Upgrade Started.")
                UpgradePre7580.Build_5416_Updates()
                UpgradePre7580.UpdateBuildNo("5.4", "5416")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 5421
                UpgradePre7580.UpdateUpgradeLogFile("Build 5421 Upgrade Started.")
                UpgradePre7580.UpdateUpgradeLogFile("Build 5421 completed successfully.")
                UpgradePre7580.UpdateBuildNo("5.4", "5421")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 5426
                UpgradePre7580.UpdateUpgradeLogFile("Build 5426 Upgrade Started.")
                UpgradePre7580.Build_5426_Updates()
                UpgradePre7580.UpdateBuildNo("5.4", "5426")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 5458
                UpgradePre7580.UpdateUpgradeLogFile("Build 5458 Upgrade Started.")
                UpgradePre7580.Build_5458_Updates()
                UpgradePre7580.UpdateBuildNo("5.4", "5458")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 5462
                UpgradePre7580.UpdateUpgradeLogFile("Build 5462 Upgrade Started.")
                UpgradePre7580.Build_5462_Updates()
                UpgradePre7580.UpdateBuildNo("5.4", "5462")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 5465
                UpgradePre7580.UpdateUpgradeLogFile("Build 5465 Upgrade Started.")
                UpgradePre7580.UpdateUpgradeLogFile("Build 5465 completed successfully.")
                UpgradePre7580.UpdateBuildNo("5.4", "5465")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 5470
                UpgradePre7580.UpdateUpgradeLogFile("Build 5470 Upgrade Started.")
                UpgradePre7580.UpdateUpgradeLogFile("Build 5470 completed successfully.")
                UpgradePre7580.UpdateBuildNo("5.4", "5470")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 5500
                UpgradePre7580.UpdateUpgradeLogFile("Build 5500 Upgrade Started.")
                UpgradePre7580.Build_5500_Updates()
                UpgradePre7580.UpdateBuildNo("5.5", "5500")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 5508
                UpgradePre7580.UpdateUpgradeLogFile("Build 5508 Upgrade Started.")
                UpgradePre7580.UpdateUpgradeLogFile("Build 5508 completed successfully.")
                UpgradePre7580.UpdateBuildNo("5.5", "5508")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 5510
                UpgradePre7580.UpdateUpgradeLogFile("Build 5510 Upgrade Started.")
                UpgradePre7580.UpdateUpgradeLogFile("Build 5510 completed successfully.")
                UpgradePre7580.UpdateBuildNo("5.5", "5510")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 5532
                UpgradePre7580.UpdateUpgradeLogFile("Build 5532 Upgrade Started.")
                UpgradePre7580.Build_5532_Updates()
                UpgradePre7580.UpdateBuildNo("5.5", "5532")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 5547
                UpgradePre7580.UpdateUpgradeLogFile("Build 5547 Upgrade Started.")
                UpgradePre7580.Build_5547_Updates()
                UpgradePre7580.UpdateBuildNo("5.5", "5547")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 5556
                UpgradePre7580.UpdateUpgradeLogFile("Build 5556 Upgrade Started.")
                UpgradePre7580.Build_5556_Updates()
                UpgradePre7580.UpdateBuildNo("5.5", "5556")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 5565
                UpgradePre7580.UpdateUpgradeLogFile("Build 5565 Upgrade Started.")
                UpgradePre7580.UpdateUpgradeLogFile("Build 5565 completed successfully.")
                UpgradePre7580.UpdateBuildNo("5.5", "5565")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 5570
                UpgradePre7580.UpdateUpgradeLogFile("Build 5570 Upgrade Started.")
                UpgradePre7580.Build_5570_Updates()
                UpgradePre7580.UpdateBuildNo("5.5", "5570")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 5581
                UpgradePre7580.UpdateUpgradeLogFile("Build 5581 Upgrade Started.")
                UpgradePre7580.Build_5581_Updates()
                UpgradePre7580.UpdateBuildNo("5.5", "5581")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 5595
                UpgradePre7580.UpdateUpgradeLogFile("Build 5595 Upgrade Started.")
                UpgradePre7580.Build_5595_Updates()
                UpgradePre7580.UpdateBuildNo("5.5", "5595")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 5603
                UpgradePre7580.UpdateUpgradeLogFile("Build 5603 Upgrade Started.")
                UpgradePre7580.Build_5603_Updates()
                UpgradePre7580.UpdateBuildNo("5.6", "5603")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 5606
                UpgradePre7580.UpdateUpgradeLogFile("Build 5606 Upgrade Started.")
                UpgradePre7580.UpdateUpgradeLogFile("Build 5606 completed successfully.")
                UpgradePre7580.UpdateBuildNo("5.6", "5606")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 5617
                UpgradePre7580.UpdateUpgradeLogFile("Build 5617 Upgrade Started.")
                UpgradePre7580.Build_5617_Updates()
                UpgradePre7580.UpdateBuildNo("5.6", "5617")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 5623
                UpgradePre7580.UpdateUpgradeLogFile("Build 5623 Upgrade Started.")
                UpgradePre7580.Build_5623_Updates()
                UpgradePre7580.UpdateBuildNo("5.6", "5623")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 5626
                UpgradePre7580.UpdateUpgradeLogFile("Build 5626 Upgrade Started.")
                UpgradePre7580.UpdateUpgradeLogFile("Build 5626 completed successfully.")
                UpgradePre7580.UpdateBuildNo("5.6", "5626")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 5635
                UpgradePre7580.UpdateUpgradeLogFile("Build 5635 Upgrade Started.")
                UpgradePre7580.UpdateUpgradeLogFile("Build 5635 completed successfully.")
                UpgradePre7580.UpdateBuildNo("5.6", "5635")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 5638
                UpgradePre7580.UpdateUpgradeLogFile("Build 5638 Upgrade Started.")
                UpgradePre7580.UpdateUpgradeLogFile("Build 5638 completed successfully.")
                UpgradePre7580.UpdateBuildNo("5.6", "5638")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 5644
                UpgradePre7580.UpdateUpgradeLogFile("Build 5644 Upgrade Started.")
                UpgradePre7580.UpdateUpgradeLogFile("Build 5644 completed successfully.")
                UpgradePre7580.UpdateBuildNo("5.6", "5644")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 5650
                UpgradePre7580.UpdateUpgradeLogFile("Build 5650 Upgrade Started.")
                UpgradePre7580.UpdateUpgradeLogFile("Build 5650 completed successfully.")
                UpgradePre7580.UpdateBuildNo("5.6", "5650")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 6000
                Threading.Thread.Sleep(3000)
                UpgradePre7580.UpdateUpgradeLogFile("Build 6000 Upgrade Started.")
                UpgradePre7580.Build_6000_Updates()
                UpgradePre7580.UpdateBuildNo("6.0", "6000")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 6030
                UpgradePre7580.UpdateUpgradeLogFile("Build 6030 Upgrade Started.")
                UpgradePre7580.UpdateUpgradeLogFile("Build 6030 completed successfully.")
                UpgradePre7580.UpdateBuildNo("6.0", "6030")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 6057
                UpgradePre7580.UpdateUpgradeLogFile("Build 6057 Upgrade Started.")
                UpgradePre7580.Build_6057_Updates()
                UpgradePre7580.UpdateBuildNo("6.0", "6057")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 6080
                UpgradePre7580.UpdateUpgradeLogFile("Build 6080 Upgrade Started.")
                UpgradePre7580.Build_6080_Updates()
                UpgradePre7580.UpdateBuildNo("6.0", "6080")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 6107
                UpgradePre7580.UpdateUpgradeLogFile("Build 6107 Upgrade Started.")
                UpgradePre7580.Build_6107_Updates()
                UpgradePre7580.UpdateBuildNo("6.1", "6107")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            ' This branch and the 6153 one log only a start line, with no completion entry, and
            ' then move the build number forward.
            Case Is < 6111
                UpgradePre7580.UpdateUpgradeLogFile("Build 6111 Upgrade Started.")
                UpgradePre7580.UpdateBuildNo("6.1", "6111")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 6133
                UpgradePre7580.UpdateUpgradeLogFile("Build 6133 Upgrade Started.")
                UpgradePre7580.Build_6133_Updates()
                UpgradePre7580.UpdateBuildNo("6.1", "6133")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 6148
                UpgradePre7580.UpdateUpgradeLogFile("Build 6148 Upgrade Started.")
                UpgradePre7580.Build_6148_Updates()
                UpgradePre7580.UpdateBuildNo("6.1", "6148")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 6150
                UpgradePre7580.UpdateUpgradeLogFile("Build 6150 Upgrade Started.")
                UpgradePre7580.Build_6150_Updates()
                UpgradePre7580.UpdateBuildNo("6.1", "6150")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 6153
                UpgradePre7580.UpdateUpgradeLogFile("Build 6153 Upgrade Started.")
                UpgradePre7580.UpdateBuildNo("6.1", "6153")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 6165
                UpgradePre7580.UpdateUpgradeLogFile("Build 6165 Upgrade Started.")
                UpgradePre7580.Build_6165_Updates()
                UpgradePre7580.UpdateBuildNo("6.1", "6165")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            ' This branch and the 6300 one also call UpdateMobileBuildNo; no other branch changes
            ' the mobile build number.
            Case Is < 6215
                UpgradePre7580.UpdateUpgradeLogFile("Build 6215 Upgrade Started.")
                UpgradePre7580.Build_6215_Updates()
                UpgradePre7580.UpdateBuildNo("6.2", "6215")
                UpgradePre7580.UpdateMobileBuildNo("6215")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 6220
                UpgradePre7580.UpdateUpgradeLogFile("Build 6220 Upgrade Started.")
                UpgradePre7580.UpdateUpgradeLogFile("Build 6220 completed successfully.")
                UpgradePre7580.UpdateBuildNo("6.2", "6220")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 6226
                UpgradePre7580.UpdateUpgradeLogFile("Build 6226 Upgrade Started.")
                UpgradePre7580.Build_6226_Updates()
                UpgradePre7580.UpdateBuildNo("6.2", "6226")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 6231
                UpgradePre7580.UpdateUpgradeLogFile("Build 6231 Upgrade Started.")
                UpgradePre7580.Build_6231_Updates()
                UpgradePre7580.UpdateBuildNo("6.2", "6231")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 6242
                UpgradePre7580.UpdateUpgradeLogFile("Build 6242 Upgrade Started.")
                UpgradePre7580.Build_6242_Updates()
                UpgradePre7580.UpdateBuildNo("6.2", "6242")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 6250
                UpgradePre7580.UpdateUpgradeLogFile("Build 6250 Upgrade Started.")
                UpgradePre7580.Build_6250_Updates()
                UpgradePre7580.UpdateBuildNo("6.2", "6250")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 6300
                Threading.Thread.Sleep(3000)
                UpgradePre7580.UpdateUpgradeLogFile("Build 6300 Upgrade Started.")
                UpgradePre7580.Build_6300_Updates()
                UpgradePre7580.UpdateBuildNo("6.3", "6300")  ' this is actually for code compile called "6.2", but consider 6300 to mean... PS Web Access 6310 is out!
                UpgradePre7580.UpdateMobileBuildNo("6300")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            ' A database between 6300 and 6307 lands here. Going straight from 6250 first passes
            ' through the 6300 branch on one postback and reaches this one on the next.
            Case Is < 6308
                UpgradePre7580.UpdateUpgradeLogFile("Build 6308 Upgrade Started.")
                UpgradePre7580.Build_6308_Updates()
                UpgradePre7580.UpdateBuildNo("6.3", "6308")  ' this is actually for code compile called "6.2", but consider 6300 to mean... PS Web Access 6310 is out!
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 6330
                ' This upgrade script from 6308 to 6330 is actually only a code compile for version 6350, but consider 6330 to mean... 6350 is out!
                ' We merged a couple of pages in both versions 6350 and 7000.  So we want to give everyone the option to upgrade
                ' We perfromed a database update for 6330, and 6350 is only a code compile
                UpgradePre7580.UpdateUpgradeLogFile("Build 6330 Upgrade Started.")
                UpgradePre7580.Build_6330_Updates()
                UpgradePre7580.UpdateBuildNo("6.3", "6330")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 6332
                UpgradePre7580.UpdateUpgradeLogFile("Build 6332 Upgrade Started.")
                UpgradePre7580.UpdateUpgradeLogFile("Build 6332 completed successfully.")
                UpgradePre7580.UpdateBuildNo("6.3", "6332")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 6350
                UpgradePre7580.UpdateUpgradeLogFile("Build 6350 Upgrade Started.")
                UpgradePre7580.Build_6350_Updates()
                UpgradePre7580.UpdateBuildNo("6.3", "6350")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 7000
                Threading.Thread.Sleep(3000)
                UpgradePre7580.UpdateUpgradeLogFile("Build 7000 Upgrade Started.")
                UpgradePre7580.Build_7000_Updates()
                UpgradePre7580.UpdateBuildNo("7.0", "7000")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 7019
                UpgradePre7580.UpdateUpgradeLogFile("Build 7019 Upgrade Started.")
                UpgradePre7580.Build_7019_Updates()
                UpgradePre7580.UpdateBuildNo("7.0", "7019")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 7033
                UpgradePre7580.UpdateUpgradeLogFile("Build 7033 Upgrade Started.")
                UpgradePre7580.Build_7033_Updates()
                UpgradePre7580.UpdateBuildNo("7.0", "7033")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 7059
                UpgradePre7580.UpdateUpgradeLogFile("Build 7059 Upgrade Started.")
                UpgradePre7580.Build_7059_Updates()
                UpgradePre7580.UpdateBuildNo("7.0", "7059")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 7061
                UpgradePre7580.UpdateUpgradeLogFile("Build 7061 Upgrade Started.")
                UpgradePre7580.UpdateUpgradeLogFile("Build 7061 completed successfully.")
                UpgradePre7580.UpdateBuildNo("7.0", "7061")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 7062
                UpgradePre7580.UpdateUpgradeLogFile("Build 7062 Upgrade Started.")
                UpgradePre7580.Build_7062_Updates()
                UpgradePre7580.UpdateBuildNo("7.0", "7062")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 7077
                UpgradePre7580.UpdateUpgradeLogFile("Build 7077 Upgrade Started.")
                UpgradePre7580.Build_7077_Updates()
                UpgradePre7580.UpdateBuildNo("7.0", "7077")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 7086
                UpgradePre7580.UpdateUpgradeLogFile("Build 7086 Upgrade Started.")
                UpgradePre7580.Build_7086_Updates()
                UpgradePre7580.UpdateBuildNo("7.0", "7086")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 7105
                UpgradePre7580.UpdateUpgradeLogFile("Build 7105 Upgrade Started.")
                UpgradePre7580.Build_7105_Updates()
                UpgradePre7580.UpdateBuildNo("7.1", "7105")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 7120
                UpgradePre7580.UpdateUpgradeLogFile("Build 7120 Upgrade Started.")
                UpgradePre7580.Build_7120_Updates()
                UpgradePre7580.UpdateBuildNo("7.1", "7120")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 7123
                UpgradePre7580.UpdateUpgradeLogFile("Build 7123 Upgrade Started.")
                UpgradePre7580.Build_7123_Updates()
                UpgradePre7580.UpdateBuildNo("7.1", "7123")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 7185
                UpgradePre7580.UpdateUpgradeLogFile("Build 7185 Upgrade Started.")
                UpgradePre7580.Build_7185_Updates()
                UpgradePre7580.UpdateBuildNo("7.1", "7185")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 7200
                UpgradePre7580.UpdateUpgradeLogFile("Build 7200 Upgrade Started.")
                UpgradePre7580.UpdateUpgradeLogFile("Build 7200 completed successfully.")
                UpgradePre7580.UpdateBuildNo("7.2", "7200")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 7223
                UpgradePre7580.UpdateUpgradeLogFile("Build 7223 Upgrade Started.")
                UpgradePre7580.Build_7223_Updates()
                UpgradePre7580.UpdateBuildNo("7.2", "7223")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 7243
                UpgradePre7580.UpdateUpgradeLogFile("Build 7243 Upgrade Started.")
                UpgradePre7580.Build_7243_Updates()
                UpgradePre7580.UpdateBuildNo("7.2", "7243")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 7253
                UpgradePre7580.UpdateUpgradeLogFile("Build 7253 Upgrade Started.")
                UpgradePre7580.Build_7253_Updates()
                UpgradePre7580.UpdateBuildNo("7.2", "7253")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 7273
                UpgradePre7580.UpdateUpgradeLogFile("Build 7273 Upgrade Started.")
                UpgradePre7580.Build_7273_Updates()
                UpgradePre7580.UpdateBuildNo("7.2", "7273")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 7277
                UpgradePre7580.UpdateUpgradeLogFile("Build 7277 Upgrade Started.")
                UpgradePre7580.UpdateUpgradeLogFile("Build 7277 completed successfully.")
                UpgradePre7580.UpdateBuildNo("7.2", "7277")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 7301
                UpgradePre7580.UpdateUpgradeLogFile("Build 7301 Upgrade Started.")
                UpgradePre7580.Build_7301_Updates()
                UpgradePre7580.UpdateBuildNo("7.3", "7301")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 7316
                UpgradePre7580.UpdateUpgradeLogFile("Build 7316 Upgrade Started.")
                UpgradePre7580.Build_7316_Updates()
                UpgradePre7580.UpdateBuildNo("7.3", "7316")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 7393
                UpgradePre7580.UpdateUpgradeLogFile("Build 7393 Upgrade Started.")
                UpgradePre7580.Build_7393_Updates()
                UpgradePre7580.UpdateBuildNo("7.3", "7393")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 7422
                UpgradePre7580.UpdateUpgradeLogFile("Build 7422 Upgrade Started.")
                UpgradePre7580.Build_7422_Updates()
                UpgradePre7580.UpdateBuildNo("7.4", "7422")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 7426
                UpgradePre7580.UpdateUpgradeLogFile("Build 7426 Upgrade Started.")
                UpgradePre7580.Build_7426_Updates()
                UpgradePre7580.UpdateBuildNo("7.4", "7426")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 7434
                UpgradePre7580.UpdateUpgradeLogFile("Build 7434 Upgrade Started.")
                UpgradePre7580.Build_7434_Updates()
                UpgradePre7580.UpdateBuildNo("7.4", "7434")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 7476
                UpgradePre7580.UpdateUpgradeLogFile("Build 7476 Upgrade Started.")
                UpgradePre7580.Build_7476_Updates()
                UpgradePre7580.UpdateBuildNo("7.4", "7476")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 7483
                UpgradePre7580.UpdateUpgradeLogFile("Build 7483 Upgrade Started.")
                UpgradePre7580.UpdateUpgradeLogFile("Build 7483 completed successfully.")
                UpgradePre7580.UpdateBuildNo("7.4", "7483")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 7507
                UpgradePre7580.UpdateUpgradeLogFile("Build 7507 Upgrade Started.")
                UpgradePre7580.Build_7507_Updates()
                UpgradePre7580.UpdateBuildNo("7.5", "7507")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 7515
                UpgradePre7580.UpdateUpgradeLogFile("Build 7515 Upgrade Started.")
                UpgradePre7580.Build_7515_Updates()
                UpgradePre7580.UpdateBuildNo("7.5", "7515")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 7531
                UpgradePre7580.UpdateUpgradeLogFile("Build 7531 Upgrade Started.")
                UpgradePre7580.Build_7531_Updates()
                UpgradePre7580.UpdateBuildNo("7.5", "7531")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 7535
                UpgradePre7580.UpdateUpgradeLogFile("Build 7535 Upgrade Started.")
                UpgradePre7580.UpdateUpgradeLogFile("Build 7535 completed successfully.")
                UpgradePre7580.UpdateBuildNo("7.5", "7535")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 7537
                UpgradePre7580.UpdateUpgradeLogFile("Build 7537 Upgrade Started.")
                UpgradePre7580.UpdateUpgradeLogFile("Build 7537 completed successfully.")
                UpgradePre7580.UpdateBuildNo("7.5", "7537")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 7539
                UpgradePre7580.UpdateUpgradeLogFile("Build 7539 Upgrade Started.")
                UpgradePre7580.UpdateUpgradeLogFile("Build 7539 completed successfully.")
                UpgradePre7580.UpdateBuildNo("7.5", "7539")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 7551
                UpgradePre7580.UpdateUpgradeLogFile("Build 7551 Upgrade Started.")
                UpgradePre7580.Build_7551_Updates()
                UpgradePre7580.UpdateBuildNo("7.5", "7551")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            Case Is < 7580
                ' This is a release build, which has an extremely large reencyption script
                ' We perform this for version 6.6 (build 7580)
                Upgrade.UpdateUpgradeLogFile("Build 7580 Upgrade Started.")
                ' This step calls Upgrade rather than UpgradePre7580. The old initialisation
                ' vector has already been queried above, because every build in this branch's
                ' range is below 7580.
                Upgrade.Build_7580_Updates()
                Upgrade.UpdateBuildNo("7.5", "7580")
                UpgradeBuildNo.Text = CInt(HttpContext.Current.Session("BuildNo"))

            ' Reached when the build is 7580 or higher, either because the last step has just
            ' recorded 7580 or because the page was opened on an already-upgraded database.
            Case Else

                ' Deletions check for existence first, so running this on a repeated completion
                ' postback does nothing harmful to files already removed.
                RemoveOldFiles()
                ' OldBuildNo, not UpgradeBuildNo, is passed so the client receives the build the
                ' run started from. The script key "myJavascript" is the same one used for
                ' NextUpgradeStep below.
                ScriptManager.RegisterStartupScript(Me, Me.GetType(), "myJavascript", "UpgradeComplete('" & OldBuildNo.Text & "');", True)

        End Select

        ' Render JavaScript Call to onload function
        strScript = "NextUpgradeStep();"
        ' ScriptManager keeps only the first startup script registered for a given type and key.
        ' In the Case Else branch the UpgradeComplete call registered above wins and this
        ' NextUpgradeStep call is dropped; in every other branch this is the only script emitted.
        ' Giving either call a different key would emit both.
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "myJavascript", strScript, True)

    End Sub

    ''' <summary>
    ''' Maps the given virtual path to a physical file, then creates or overwrites it with
    ''' File.CreateText and writes the contents as UTF-8. Any exception, whether a permission
    ''' problem, a bad path or a missing folder, sends the browser to the NTFS permissions error
    ''' page.
    ''' </summary>
    Sub WriteTextFile(ByVal strFileNameAndPath As String, ByVal strContents As String)

        Try
            ' MapPath resolves "~/" paths from the application root and plain relative paths from
            ' the current request's folder, so callers control where the file lands by the form of
            ' the path.
            Dim strPathandFile As String = Server.MapPath(strFileNameAndPath)
            Dim objStreamWriter As StreamWriter
            objStreamWriter = File.CreateText(strPathandFile)
            'Write out our contents
            objStreamWriter.Write(strContents)
            objStreamWriter.Flush()
            objStreamWriter.Close()
        Catch ex As Exception
            ' Redirect without a second argument ends the request, so a failed write never returns
            ' to the caller.
            Response.Redirect("/error/ntfspermissions.aspx")
        End Try

    End Sub

    ''' <summary>
    ''' Deletes a fixed list of files left behind by earlier builds from the application folder and
    ''' its sub-application folders. Each delete is guarded by an Exists check. File.Delete throws
    ''' when the containing directory is missing, so the check also covers folders absent on a given
    ''' install. Running the method twice is harmless because the second pass finds nothing to
    ''' delete.
    ''' </summary>
    Sub RemoveOldFiles()

        Dim strErrorRedirectPage As String = ""
        Dim strSystemSharedSQLConnectionString As String = ""
        Dim AccessTokenHandle As IntPtr = Nothing
        Dim WinIdentity As WindowsIdentity = Nothing
        Dim MyIdentityImpersonationContext As WindowsImpersonationContext = Nothing

        ' Any exception ends the sweep and the empty Catch discards it. Files listed after the one
        ' that failed stay in place, and the caller still goes on to register the completion
        ' script.
        Try

            ' Every entry below is appended directly to this value by string concatenation with no
            ' separator added, so each relative path is written exactly as it should follow the
            ' returned root.
            Dim webFolder As String = Server.MapPath("~")

            ' Delete some some old CSS stylesheet files
            If System.IO.File.Exists(webFolder & "App_Themes\stylesheet.css") Then
                System.IO.File.Delete(webFolder & "App_Themes\stylesheet.css")
            End If
            If System.IO.File.Exists(webFolder & "mobile\comingsoon.txt") Then
                System.IO.File.Delete(webFolder & "mobile\comingsoon.txt")
            End If

            If System.IO.File.Exists(webFolder & "images\black-1bar-16.png") Then
                System.IO.File.Delete(webFolder & "images\black-1bar-16.png")
            End If
            If System.IO.File.Exists(webFolder & "images\black-2bars-16.png") Then
                System.IO.File.Delete(webFolder & "images\black-2bars-16.png")
            End If
            If System.IO.File.Exists(webFolder & "images\black-3bars-16.png") Then
                System.IO.File.Delete(webFolder & "images\black-3bars-16.png")
            End If
            If System.IO.File.Exists(webFolder & "images\black-4bars-16.png") Then
                System.IO.File.Delete(webFolder & "images\black-4bars-16.png")
            End If

            If System.IO.File.Exists(webFolder & "App_Themes\kendo.dataviz.min.css") Then
                System.IO.File.Delete(webFolder & "App_Themes\kendo.dataviz.min.css")
            End If
            If System.IO.File.Exists(webFolder & "App_JScript\Dataviz\kendo.dataviz.min.js") Then
                System.IO.File.Delete(webFolder & "App_JScript\Dataviz\kendo.dataviz.min.js")
            End If
            If System.IO.File.Exists(webFolder & "mobile\Default.aspx") Then
                System.IO.File.Delete(webFolder & "mobile\Default.aspx")
            End If
            ' Entries under bin remove page assemblies and marker files tied to pages deleted
            ' elsewhere in this list. The pages and their bin files are removed together so no
            ' stale page stays registered.
            If System.IO.File.Exists(webFolder & "bin\default.aspx.da240a29.compiled") Then
                System.IO.File.Delete(webFolder & "bin\default.aspx.da240a29.compiled")
            End If
            ' Removes a copy of the Telerik UI assembly from the API sub-application's own bin
            ' folder; the main site's bin copy is not touched.
            If System.IO.File.Exists(webFolder & "API\bin\Telerik.Web.UI.dll") Then
                System.IO.File.Delete(webFolder & "API\bin\Telerik.Web.UI.dll")
            End If
            If System.IO.File.Exists(webFolder & "images\AppPoolHelp1.png") Then
                System.IO.File.Delete(webFolder & "images\AppPoolHelp1.png")
            End If
            If System.IO.File.Exists(webFolder & "images\AppPoolHelp2.png") Then
                System.IO.File.Delete(webFolder & "images\AppPoolHelp2.png")
            End If
            If System.IO.File.Exists(webFolder & "images\WindowsServiceHelp.png") Then
                System.IO.File.Delete(webFolder & "images\WindowsServiceHelp.png")
            End If
            If System.IO.File.Exists(webFolder & "admin\auditing\comparetamper.aspx") Then
                System.IO.File.Delete(webFolder & "admin\auditing\comparetamper.aspx")
            End If
            If System.IO.File.Exists(webFolder & "admin\auditing\tamperdetection.aspx") Then
                System.IO.File.Delete(webFolder & "admin\auditing\tamperdetection.aspx")
            End If
            If System.IO.File.Exists(webFolder & "App_JScript\cs_library.min.js") Then
                System.IO.File.Delete(webFolder & "App_JScript\cs_library.min.js")
            End If
            If System.IO.File.Exists(webFolder & "App_JScript\jquery-1.8.2.min.js") Then
                System.IO.File.Delete(webFolder & "App_JScript\jquery-1.8.2.min.js")
            End If
            If System.IO.File.Exists(webFolder & "App_Themes\passwordstrength_chrome.css") Then
                System.IO.File.Delete(webFolder & "App_Themes\passwordstrength_chrome.css")
            End If
            If System.IO.File.Exists(webFolder & "App_Themes\passwordstrength_chrome2.css") Then
                System.IO.File.Delete(webFolder & "App_Themes\passwordstrength_chrome2.css")
            End If
            If System.IO.File.Exists(webFolder & "App_Themes\passwordstrength_chrome3.css") Then
                System.IO.File.Delete(webFolder & "App_Themes\passwordstrength_chrome3.css")
            End If
            If System.IO.File.Exists(webFolder & "App_Themes\passwordstrength_firefox.css") Then
                System.IO.File.Delete(webFolder & "App_Themes\passwordstrength_firefox.css")
            End If
            If System.IO.File.Exists(webFolder & "App_Themes\passwordstrength_firefox2.css") Then
                System.IO.File.Delete(webFolder & "App_Themes\passwordstrength_firefox2.css")
            End If
            If System.IO.File.Exists(webFolder & "App_Themes\passwordstrength_firefox3.css") Then
                System.IO.File.Delete(webFolder & "App_Themes\passwordstrength_firefox3.css")
            End If
            If System.IO.File.Exists(webFolder & "App_Themes\passwordstrength_ie.css") Then
                System.IO.File.Delete(webFolder & "App_Themes\passwordstrength_ie.css")
            End If
            If System.IO.File.Exists(webFolder & "App_Themes\passwordstrength_ie2.css") Then
                System.IO.File.Delete(webFolder & "App_Themes\passwordstrength_ie2.css")
            End If
            If System.IO.File.Exists(webFolder & "App_Themes\passwordstrength_ie3.css") Then
                System.IO.File.Delete(webFolder & "App_Themes\passwordstrength_ie3.css")
            End If
            If System.IO.File.Exists(webFolder & "App_Themes\passwordstrength_ie4.css") Then
                System.IO.File.Delete(webFolder & "App_Themes\passwordstrength_ie4.css")
            End If
            If System.IO.File.Exists(webFolder & "App_Themes\stylesheetv6.css") Then
                System.IO.File.Delete(webFolder & "App_Themes\stylesheetv6.css")
            End If
            If System.IO.File.Exists(webFolder & "bin\annualmaintenance.aspx.87a0902e.compiled") Then
                System.IO.File.Delete(webFolder & "bin\annualmaintenance.aspx.87a0902e.compiled")
            End If
            If System.IO.File.Exists(webFolder & "bin\App_Web_annualmaintenance.aspx.87a0902e.dll") Then
                System.IO.File.Delete(webFolder & "bin\App_Web_annualmaintenance.aspx.87a0902e.dll")
            End If
            If System.IO.File.Exists(webFolder & "bin\App_Web_comparetamper.aspx.eda7008e.dll") Then
                System.IO.File.Delete(webFolder & "bin\App_Web_comparetamper.aspx.eda7008e.dll")
            End If
            If System.IO.File.Exists(webFolder & "bin\App_Web_linkedpasswords.aspx.408d15b8.dll") Then
                System.IO.File.Delete(webFolder & "bin\App_Web_linkedpasswords.aspx.408d15b8.dll")
            End If
            If System.IO.File.Exists(webFolder & "bin\App_Web_tamperdetection.aspx.eda7008e.dll") Then
                System.IO.File.Delete(webFolder & "bin\App_Web_tamperdetection.aspx.eda7008e.dll")
            End If
            If System.IO.File.Exists(webFolder & "bin\comparetamper.aspx.eda7008e.compiled") Then
                System.IO.File.Delete(webFolder & "bin\comparetamper.aspx.eda7008e.compiled")
            End If
            If System.IO.File.Exists(webFolder & "bin\cs_lib.dll") Then
                System.IO.File.Delete(webFolder & "bin\cs_lib.dll")
            End If
            If System.IO.File.Exists(webFolder & "bin\linkedpasswords.aspx.408d15b8.compiled") Then
                System.IO.File.Delete(webFolder & "bin\linkedpasswords.aspx.408d15b8.compiled")
            End If
            If System.IO.File.Exists(webFolder & "bin\tamperdetection.aspx.eda7008e.compiled") Then
                System.IO.File.Delete(webFolder & "bin\tamperdetection.aspx.eda7008e.compiled")
            End If
            If System.IO.File.Exists(webFolder & "help\annualmaintenance.aspx") Then
                System.IO.File.Delete(webFolder & "help\annualmaintenance.aspx")
            End If
            If System.IO.File.Exists(webFolder & "images\action2.png") Then
                System.IO.File.Delete(webFolder & "images\action2.png")
            End If
            If System.IO.File.Exists(webFolder & "images\action2_expanded.png") Then
                System.IO.File.Delete(webFolder & "images\action2_expanded.png")
            End If
            If System.IO.File.Exists(webFolder & "images\action2_hover.png") Then
                System.IO.File.Delete(webFolder & "images\action2_hover.png")
            End If
            If System.IO.File.Exists(webFolder & "images\black-synchronize-16.png") Then
                System.IO.File.Delete(webFolder & "images\black-synchronize-16.png")
            End If
            If System.IO.File.Exists(webFolder & "images\nav-administration-black.png") Then
                System.IO.File.Delete(webFolder & "images\nav-administration-black.png")
            End If
            If System.IO.File.Exists(webFolder & "images\nav-administration-red.png") Then
                System.IO.File.Delete(webFolder & "images\nav-administration-red.png")
            End If
            If System.IO.File.Exists(webFolder & "passwords\shared\linkedpasswords.aspx") Then
                System.IO.File.Delete(webFolder & "passwords\shared\linkedpasswords.aspx")
            End If
            If System.IO.File.Exists(webFolder & "setup\scripts\create_testdatabase.sql") Then
                System.IO.File.Delete(webFolder & "setup\scripts\create_testdatabase.sql")
            End If

            ' This path mixes a forward slash with the backslash style used elsewhere; Windows
            ' file APIs accept either separator.
            If System.IO.File.Exists(webFolder & "remotesessionlauncher/passwordstatelauncher.msi") Then
                System.IO.File.Delete(webFolder & "remotesessionlauncher/passwordstatelauncher.msi")
            End If
            If System.IO.File.Exists(webFolder & "passwords\hosts\addresource.aspx") Then
                System.IO.File.Delete(webFolder & "passwords\hosts\addresource.aspx")
            End If
            If System.IO.File.Exists(webFolder & "bin\addresource.aspx.3bf47617.compiled") Then
                System.IO.File.Delete(webFolder & "bin\addresource.aspx.3bf47617.compiled")
            End If
            If System.IO.File.Exists(webFolder & "selfdestruct\createmessage.aspx") Then
                System.IO.File.Delete(webFolder & "selfdestruct\createmessage.aspx")
            End If
            If System.IO.File.Exists(webFolder & "selfdestruct\sendemail.aspx") Then
                System.IO.File.Delete(webFolder & "selfdestruct\sendemail.aspx")
            End If
            If System.IO.File.Exists(webFolder & "bin\createmessage.aspx.19ea5654.compiled") Then
                System.IO.File.Delete(webFolder & "bin\createmessage.aspx.19ea5654.compiled")
            End If
            If System.IO.File.Exists(webFolder & "bin\sendemail.aspx.19ea5654.compiled") Then
                System.IO.File.Delete(webFolder & "bin\sendemail.aspx.19ea5654.compiled")
            End If
            If System.IO.File.Exists(webFolder & "bin\App_Web_createmessage.aspx.19ea5654.dll") Then
                System.IO.File.Delete(webFolder & "bin\App_Web_createmessage.aspx.19ea5654.dll")
            End If
            If System.IO.File.Exists(webFolder & "bin\App_Web_sendemail.aspx.19ea5654.dll") Then
                System.IO.File.Delete(webFolder & "bin\App_Web_sendemail.aspx.19ea5654.dll")
            End If
            If System.IO.File.Exists(webFolder & "App_JScript\cs_library-7000.min.js") Then
                System.IO.File.Delete(webFolder & "App_JScript\cs_library-7000.min.js")
            End If
            If System.IO.File.Exists(webFolder & "App_Themes\stylesheet-7000.css") Then
                System.IO.File.Delete(webFolder & "App_Themes\stylesheet-7000.css")
            End If
            If System.IO.File.Exists(webFolder & "help\usermanual\ZeroClipboard.js") Then
                System.IO.File.Delete(webFolder & "help\usermanual\ZeroClipboard.js")
            End If
            If System.IO.File.Exists(webFolder & "help\usermanual\ZeroClipboard.swf") Then
                System.IO.File.Delete(webFolder & "help\usermanual\ZeroClipboard.swf")
            End If
            If System.IO.File.Exists(webFolder & "help\securityadminmanual\ZeroClipboard.js") Then
                System.IO.File.Delete(webFolder & "help\securityadminmanual\ZeroClipboard.js")
            End If
            If System.IO.File.Exists(webFolder & "help\securityadminmanual\ZeroClipboard.swf") Then
                System.IO.File.Delete(webFolder & "help\securityadminmanual\ZeroClipboard.swf")
            End If
            If System.IO.File.Exists(webFolder & "help\mobileclientmanual\ZeroClipboard.js") Then
                System.IO.File.Delete(webFolder & "help\mobileclientmanual\ZeroClipboard.js")
            End If
            If System.IO.File.Exists(webFolder & "help\mobileclientmanual\ZeroClipboard.swf") Then
                System.IO.File.Delete(webFolder & "help\mobileclientmanual\ZeroClipboard.swf")
            End If
            If System.IO.File.Exists(webFolder & "help\browserextensionmanual\ZeroClipboard.js") Then
                System.IO.File.Delete(webFolder & "help\browserextensionmanual\ZeroClipboard.js")
            End If
            If System.IO.File.Exists(webFolder & "help\browserextensionmanual\ZeroClipboard.swf") Then
                System.IO.File.Delete(webFolder & "help\browserextensionmanual\ZeroClipboard.swf")
            End If
            If System.IO.File.Exists(webFolder & "selfdestruct\bin\App_Web_sc5ti4je.dll") Then
                System.IO.File.Delete(webFolder & "selfdestruct\bin\App_Web_sc5ti4je.dll")
            End If
            If System.IO.File.Exists(webFolder & "selfdestruct\bin\App_Web_tl3eszyx.dll") Then
                System.IO.File.Delete(webFolder & "selfdestruct\bin\App_Web_tl3eszyx.dll")
            End If
            If System.IO.File.Exists(webFolder & "passwords\scripts\runscript.aspx") Then
                System.IO.File.Delete(webFolder & "passwords\scripts\runscript.aspx")
            End If
            If System.IO.File.Exists(webFolder & "bin\runscript.aspx.586ee86a.compiled") Then
                System.IO.File.Delete(webFolder & "bin\runscript.aspx.586ee86a.compiled")
            End If
            If System.IO.File.Exists(webFolder & "bin\App_Web_runscript.aspx.586ee86a.dll") Then
                System.IO.File.Delete(webFolder & "bin\App_Web_runscript.aspx.586ee86a.dll")
            End If
            If System.IO.File.Exists(webFolder & "help\failedresettasksalert.aspx") Then
                System.IO.File.Delete(webFolder & "help\failedresettasksalert.aspx")
            End If
            If System.IO.File.Exists(webFolder & "bin\App_Web_failedresettasksalert.aspx.87a0902e.dll") Then
                System.IO.File.Delete(webFolder & "bin\App_Web_failedresettasksalert.aspx.87a0902e.dll")
            End If
            If System.IO.File.Exists(webFolder & "bin\failedresettasksalert.aspx.87a0902e.compiled") Then
                System.IO.File.Delete(webFolder & "bin\failedresettasksalert.aspx.87a0902e.compiled")
            End If
            If System.IO.File.Exists(webFolder & "passwords\shared\requestpasswords.aspx") Then
                System.IO.File.Delete(webFolder & "passwords\shared\requestpasswords.aspx")
            End If
            If System.IO.File.Exists(webFolder & "bin\App_Web_requestpasswords.aspx.408d15b8.dll") Then
                System.IO.File.Delete(webFolder & "bin\App_Web_requestpasswords.aspx.408d15b8.dll")
            End If
            If System.IO.File.Exists(webFolder & "bin\requestpasswords.aspx.408d15b8.compiled") Then
                System.IO.File.Delete(webFolder & "bin\requestpasswords.aspx.408d15b8.compiled")
            End If
            If System.IO.File.Exists(webFolder & "App_JScript\ZeroClipboard.js") Then
                System.IO.File.Delete(webFolder & "App_JScript\ZeroClipboard.js")
            End If
            If System.IO.File.Exists(webFolder & "App_JScript\ZeroClipboard.swf") Then
                System.IO.File.Delete(webFolder & "App_JScript\ZeroClipboard.swf")
            End If
            If System.IO.File.Exists(webFolder & "bin\App_Web_sdebug.aspx.d741960f.dll") Then
                System.IO.File.Delete(webFolder & "bin\App_Web_sdebug.aspx.d741960f.dll")
            End If
            If System.IO.File.Exists(webFolder & "bin\sdebug.aspx.d741960f.compiled") Then
                System.IO.File.Delete(webFolder & "bin\sdebug.aspx.d741960f.compiled")
            End If
            If System.IO.File.Exists(webFolder & "images\disabled.gif") Then
                System.IO.File.Delete(webFolder & "images\disabled.gif")
            End If
            If System.IO.File.Exists(webFolder & "images\enabled.gif") Then
                System.IO.File.Delete(webFolder & "images\enabled.gif")
            End If
            If System.IO.File.Exists(webFolder & "help\browserextensionmanual\ZeroClipboard.js") Then
                System.IO.File.Delete(webFolder & "help\browserextensionmanual\ZeroClipboard.js")
            End If
            If System.IO.File.Exists(webFolder & "help\browserextensionmanual\ZeroClipboard.swf") Then
                System.IO.File.Delete(webFolder & "help\browserextensionmanual\ZeroClipboard.swf")
            End If
            If System.IO.File.Exists(webFolder & "bin\App_Web_web.config.master.cdcab7d2.dll") Then
                System.IO.File.Delete(webFolder & "bin\App_Web_web.config.master.cdcab7d2.dll")
            End If
            If System.IO.File.Exists(webFolder & "bin\web.config.master.cdcab7d2.compiled") Then
                System.IO.File.Delete(webFolder & "bin\web.config.master.cdcab7d2.compiled")
            End If
            If System.IO.File.Exists(webFolder & "help\browserextensionmanual\Default.aspx.vb") Then
                System.IO.File.Delete(webFolder & "help\browserextensionmanual\Default.aspx.vb")
            End If
            If System.IO.File.Exists(webFolder & "images\logos\jaltariapasswordstate.psd") Then
                System.IO.File.Delete(webFolder & "images\logos\jaltariapasswordstate.psd")
            End If

            ' The same runtime assembly is removed from both the api and mobile sub-application
            ' bin folders, each under its own Exists guard.
            If System.IO.File.Exists(webFolder & "api\bin\AgileDotNet.VMRuntime.dll") Then
                System.IO.File.Delete(webFolder & "api\bin\AgileDotNet.VMRuntime.dll")
            End If

            If System.IO.File.Exists(webFolder & "mobile\bin\AgileDotNet.VMRuntime.dll") Then
                System.IO.File.Delete(webFolder & "mobile\bin\AgileDotNet.VMRuntime.dll")
            End If

        Catch ex As Exception

        End Try

    End Sub

End Class
