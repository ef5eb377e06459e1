Imports System.Configuration
Imports System.Web
Imports Passwordstate

''' <summary>Fills a new session with the database's build and the build that this code brings.</summary>
Public Class Global_asax
    Inherits HttpApplication

    Protected Sub Session_Start(ByVal sender As Object, ByVal e As EventArgs)
        Session("Version") = Upgrade.ExecuteSettingsCommand("SELECT [Version] FROM [SystemSettings]")
        Session("BuildNo") = Upgrade.ExecuteSettingsCommand("SELECT [BuildNo] FROM [SystemSettings]")
        Session("ProposedVersion") = ConfigurationManager.AppSettings("ProposedVersion")
        Session("ProposedBuildNo") = ConfigurationManager.AppSettings("ProposedBuildNo")
    End Sub

End Class
