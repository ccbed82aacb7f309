Imports System.Globalization
Imports System.IO
Imports System.Web
Imports System.Web.UI

' General helpers of the pages: dates in fixed formats, the log file and client scripts.
Public Class GenFunction

    ' Parses text exactly in that format; leaves result alone and returns False when it doesn't.
    Public Function ConvertToDate(ByVal text As String, ByRef result As Date, ByVal format As String) As Boolean
        Dim parsed As Date
        If Not Date.TryParseExact(text, format, CultureInfo.InvariantCulture, DateTimeStyles.None, parsed) Then Return False
        result = parsed
        Return True
    End Function

    Public Function GetDateString(ByVal value As Date, ByVal format As String) As String
        Return value.ToString(format, CultureInfo.InvariantCulture)
    End Function

    ' Appends the time, the message and the exception to App_Data/IncidentReport.log.
    Public Sub AddToLogFile(ByVal message As String, ByVal ex As Exception, ByVal info1 As String, ByVal info2 As String)
        File.AppendAllText(HttpRuntime.AppDomainAppPath & "App_Data/IncidentReport.log", Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & message & vbCrLf & ex.ToString() & vbCrLf)
    End Sub

    Public Sub RunScript(ByVal page As Page, ByVal script As String, ByVal addScriptTag As Boolean)
        If addScriptTag = True Then
            script = "$(document).ready(function() {   " & script & "});"
        End If

        ScriptManager.RegisterClientScriptBlock(page, page.GetType(), Now.ToString("yyyyMMddHHmmss") & Rnd(1500), script, True)
    End Sub

End Class
