Imports System.Configuration
Imports System.Data.SqlClient
Imports System.Web

Namespace Passwordstate

    ''' <summary>The upgrade log, and the build recorded in the settings table and the session.</summary>
    Partial Public Class Upgrade

        ''' <summary>Appends one timestamped line to App_Data\upgrade.log.</summary>
        Public Shared Sub UpdateUpgradeLogFile(ByVal strText As String)
            Common.AppendLogLine("upgrade.log", strText)
        End Sub

        ''' <summary>Records the version and build in the settings table and, as text, in the session.</summary>
        Public Shared Sub UpdateBuildNo(ByVal strVersion As String, ByVal strBuildNo As String)
            ExecuteSettingsCommand("UPDATE [SystemSettings] SET [Version] = @Version, [BuildNo] = @BuildNo",
                                   New SqlParameter("@Version", strVersion), New SqlParameter("@BuildNo", strBuildNo))
            HttpContext.Current.Session("Version") = strVersion
            HttpContext.Current.Session("BuildNo") = strBuildNo
        End Sub

        ''' <summary>Runs one statement on the database, its values as parameters, and returns the first column of its first row.</summary>
        Friend Shared Function ExecuteSettingsCommand(ByVal strSQLQuery As String, ByVal ParamArray parameters As SqlParameter()) As Object
            Using conn As New SqlConnection(ConfigurationManager.ConnectionStrings("PasswordstateConnectionString").ConnectionString)
                Using cmd As New SqlCommand(strSQLQuery, conn)
                    cmd.Parameters.AddRange(parameters)
                    conn.Open()
                    Return cmd.ExecuteScalar()
                End Using
            End Using
        End Function

    End Class

    ''' <summary>The steps up to build 7580. It shares Upgrade's log and build number.</summary>
    Partial Public Class UpgradePre7580
        Inherits Upgrade

        Public Shared Sub UpdateMobileBuildNo(ByVal strMobileBuildNo As String)
            ExecuteSettingsCommand("UPDATE [SystemSettings] SET [MobileBuildNo] = @MobileBuildNo", New SqlParameter("@MobileBuildNo", strMobileBuildNo))
        End Sub

        ''' <summary>Keeps the current initialisation vector in the session for the 7580 re-encryption.</summary>
        Public Shared Sub QueryOldInitialisationVector()
            HttpContext.Current.Session("OldInitialisationVector") = Convert.ToString(ExecuteSettingsCommand("SELECT [InitialisationVector] FROM [SystemSettings]"))
        End Sub

    End Class

End Namespace
