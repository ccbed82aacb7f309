Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions

' Talks to the page served by the host as a browser does: cookies, GET, and POST of the form's fields.
Public Class Browser

    ''' <summary>
    ''' The INCIDENT_URL environment variable, when set, replaces the local default host.
    ''' </summary>
    Public Shared ReadOnly BaseUrl As String = If(Environment.GetEnvironmentVariable("INCIDENT_URL"), "http://127.0.0.1:8080")
    Public Const PAGE As String = "/NS/IncidentReport.aspx"

    ''' <summary>
    ''' One cookie container per Browser keeps the sign-in session across all of its Get and Post
    ''' calls.
    ''' </summary>
    Private ReadOnly client As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer})
    Public Property Html As String
    ''' <summary>
    ''' The address of the last page, against which the form's relative action is resolved.
    ''' </summary>
    Private url As Uri

    ''' <summary>
    ''' Loads the sign-in page first so that Post has its form and hidden fields to send back;
    ''' afterwards Html holds the page after sign-in.
    ''' </summary>
    Public Shared Function SignedIn(ByVal userCode As String) As Browser
        Dim b As New Browser
        b.Get("/SignIn.aspx")
        b.Post("btnSignIn", New Dictionary(Of String, String) From {{"txtHoCode", "H01"}, {"txtUserCode", userCode}, {"txtUserName", "Nurse " & userCode}})
        Return b
    End Function

    Public Sub [Get](ByVal path As String)
        url = New Uri(BaseUrl & path)
        Html = client.GetStringAsync(url).Result
    End Sub

    ' Posts the form's enabled fields with these values, as the button posts it: a submit button by its name,
    ' any other through __EVENTTARGET; async posts it as the UpdatePanel's partial postback of panel.
    Public Sub Post(ByVal button As String, Optional ByVal values As Dictionary(Of String, String) = Nothing, Optional ByVal panel As String = Nothing)
        ' An empty action resolves to the last page's own address.
        Dim action As String = Regex.Match(Html, "<form[^>]*action=""([^""]*)""").Groups(1).Value
        Dim fields As New Dictionary(Of String, String)
        ' Submit and button inputs are left out so that only the clicked one is sent; disabled
        ' inputs are skipped as a browser skips them.
        For Each tag As Match In Regex.Matches(Html, "<input\b[^>]*>")
            Dim type As String = Attribute(tag.Value, "type")
            If Attribute(tag.Value, "name") <> "" AndAlso Attribute(tag.Value, "disabled") = "" AndAlso type <> "submit" AndAlso type <> "button" Then
                fields(Attribute(tag.Value, "name")) = Attribute(tag.Value, "value")
            End If
        Next
        For Each area As Match In Regex.Matches(Html, "<textarea\b([^>]*)>(.*?)</textarea>", RegexOptions.Singleline)
            fields(Attribute(area.Groups(1).Value, "name")) = WebUtility.HtmlDecode(area.Groups(2).Value)
        Next
        ' Given values replace scraped ones or add fields the page lacks.
        If values IsNot Nothing Then
            For Each pair In values
                fields(pair.Key) = pair.Value
            Next
        End If
        ' The button is looked up by id but posted by name, so its id and name must be the same.
        If Attribute(InputTag(button), "type") = "submit" Then
            fields(button) = "x"
        Else
            fields("__EVENTTARGET") = button
        End If
        Dim request As New HttpRequestMessage(HttpMethod.Post, New Uri(url, action))
        If panel IsNot Nothing Then
            ' e.g. "UpdatePanel4|btnsave"; the reply is then the partial-postback delta, not a
            ' full page, and Html holds that text.
            fields("ScriptManager1") = panel & "|" & button
            fields("__ASYNCPOST") = "true"
            request.Headers.Add("X-MicrosoftAjax", "Delta=true")
        End If
        request.Content = New FormUrlEncodedContent(fields)
        Dim response As HttpResponseMessage = client.SendAsync(request).Result
        ' Kept from the response so that a redirect's final address becomes the base for the next
        ' Post.
        url = response.RequestMessage.RequestUri
        Html = response.Content.ReadAsStringAsync().Result
    End Sub

    ' The value of the input or the text of the textarea of that id in the last page.
    Public Function Value(ByVal id As String) As String
        ' A textarea is checked before an input of the same id; an id found in neither gives "".
        Dim area As Match = Regex.Match(Html, "<textarea\b[^>]*\bid=""" & id & """[^>]*>(.*?)</textarea>", RegexOptions.Singleline)
        If area.Success Then Return WebUtility.HtmlDecode(area.Groups(1).Value)
        Return Attribute(InputTag(id), "value")
    End Function

    Public Function IsDisabled(ByVal id As String) As Boolean
        ' Only a disabled attribute with a quoted, non-empty value counts.
        Return Attribute(InputTag(id), "disabled") <> ""
    End Function

    Private Function InputTag(ByVal id As String) As String
        Return Regex.Match(Html, "<input\b[^>]*\bid=""" & id & """[^>]*>").Value
    End Function

    Private Shared Function Attribute(ByVal tag As String, ByVal name As String) As String
        ' The leading \s keeps "name" from matching inside "data-name". A missing attribute gives
        ' "".
        Return WebUtility.HtmlDecode(Regex.Match(tag, "\s" & name & "=""([^""]*)""").Groups(1).Value)
    End Function

End Class
