Imports System.Configuration
Imports System.IO
Imports System.Web

Namespace Passwordstate

    ''' <summary>Helpers that the upgrade pages share: the page styling, the clock and the debug log.</summary>
    Public Class Common

        ''' <summary>The markup for a page's head: the CSS of the CSSStyling appSetting in a style element.</summary>
        Public Shared Function ReturnCSSStyling() As String
            Return "<style type=""text/css"">" & ConfigurationManager.AppSettings("CSSStyling") & "</style>"
        End Function

        Public Shared Function GetCurrentDateTime() As DateTime
            Return DateTime.Now
        End Function

        ''' <summary>Appends one timestamped line to App_Data\debug.log.</summary>
        Public Shared Sub AddDebugInfoData(ByVal strCategory As String, ByVal strDetails As String, ByVal strLevel As String)
            AppendLogLine("debug.log", strLevel & " - " & strCategory & " - " & strDetails)
        End Sub

        ''' <summary>Appends the text, after the current date and time, as one line of a log file in App_Data.</summary>
        Friend Shared Sub AppendLogLine(ByVal strFileName As String, ByVal strText As String)
            File.AppendAllText(Path.Combine(HttpRuntime.AppDomainAppPath, "App_Data", strFileName), GetCurrentDateTime().ToString("yyyy-MM-dd HH:mm:ss") & " " & strText & Environment.NewLine)
        End Sub

    End Class

End Namespace
