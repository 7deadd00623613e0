''' <summary>
''' One browser session on the started site: opens the GRN page, posts it back with every form field
''' it rendered (plus the ones a test sets), and calls its page methods.
''' </summary>
Public Class GrnSite
    ''' <summary>
    ''' Port comes from GRN_PORT, falling back to 8080 when unset.
    ''' </summary>
    Public Shared ReadOnly PageUrl As String = "http://127.0.0.1:" & If(Environment.GetEnvironmentVariable("GRN_PORT"), "8080") & "/PharmacyStore/GRN.aspx"
    Private ReadOnly _client As HttpClient
    Public Property Html As String = ""
    Public Property Status As HttpStatusCode
    Public ReadOnly Fields As New Dictionary(Of String, String)
    Private _url As String = PageUrl

    Public Sub New()
        ' The cookie container keeps the site's cookies, so all calls on one instance share one
        ' server session.
        _client = New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer()})
    End Sub

    Public Function Open(Optional ByVal query As String = "") As String
        ' Later posts reuse this address, query string included.
        _url = PageUrl & query
        Return Keep(_client.GetAsync(_url).Result)
    End Function

    ''' <summary>Posts the form back as a click on the control named target (an ImageButton when image is set).</summary>
    Public Function Post(ByVal target As String, Optional ByVal values As Dictionary(Of String, String) = Nothing, Optional ByVal image As Boolean = False) As String
        ' Copied so that values passed for one post never enter Fields.
        Dim form As New Dictionary(Of String, String)(Fields)
        If values IsNot Nothing Then
            For Each kv In values
                form(kv.Key) = kv.Value
            Next
        End If
        If image Then
            ' An image click is posted as name.x and name.y, which ASP.NET reads as that button's
            ' click, so no event target is named.
            form(target & ".x") = "1" : form(target & ".y") = "1"
            form("__EVENTTARGET") = ""
        Else
            ' Other controls are named in __EVENTTARGET, as __doPostBack does.
            form("__EVENTTARGET") = target
        End If
        form("__EVENTARGUMENT") = ""
        Return Keep(_client.PostAsync(_url, FormContent(form)).Result)
    End Function

    ''' <summary>The form url-encoded; Mono's FormUrlEncodedContent refuses a value as long as a grown __VIEWSTATE.</summary>
    Private Shared Function FormContent(ByVal form As Dictionary(Of String, String)) As HttpContent
        Dim body = String.Join("&", form.Select(Function(kv) WebUtility.UrlEncode(kv.Key) & "=" & WebUtility.UrlEncode(kv.Value)))
        Return New StringContent(body, Encoding.UTF8, "application/x-www-form-urlencoded")
    End Function

    Public Function PageMethod(ByVal name As String, ByVal json As String) As String
        ' Posted as JSON to the page address plus the method name; Html, Fields and Status are
        ' left unchanged.
        Dim response = _client.PostAsync(PageUrl & "/" & name, New StringContent(json, Encoding.UTF8, "application/json")).Result
        Return response.Content.ReadAsStringAsync().Result
    End Function

    ''' <summary>The value of a rendered field, by its id or name.</summary>
    Public Function Value(ByVal idOrName As String) As String
        Dim found As String = Nothing
        If Fields.TryGetValue(idOrName, found) Then Return found
        ' Searching by id also reaches inputs Keep leaves out, such as buttons and unchecked
        ' boxes; the result is Nothing when neither search finds the field.
        Dim m = Regex.Match(Html, "<input[^>]*\bid=""" & Regex.Escape(idOrName) & """[^>]*>")
        If Not m.Success Then Return Nothing
        Return Attr(m.Value, "value")
    End Function

    Private Function Keep(ByVal response As HttpResponseMessage) As String
        Status = response.StatusCode
        Html = response.Content.ReadAsStringAsync().Result
        ' Rebuilt from this response alone, so fields the new page no longer renders are not
        ' posted again.
        Fields.Clear()
        For Each m As Match In Regex.Matches(Html, "<input\b[^>]*>", RegexOptions.IgnoreCase)
            Dim name = Attr(m.Value, "name"), type = If(Attr(m.Value, "type"), "text").ToLower()
            ' A browser posts only the clicked button, and Post adds that itself.
            If name Is Nothing OrElse type = "submit" OrElse type = "button" OrElse type = "image" Then Continue For
            ' Unchecked boxes are not posted; checked is found by a plain text search in the tag.
            If (type = "checkbox" OrElse type = "radio") AndAlso Not m.Value.Contains("checked") Then Continue For
            ' A checked box without a value posts on, as a browser does.
            Fields(name) = If(Attr(m.Value, "value"), If(type = "checkbox", "on", ""))
        Next
        For Each m As Match In Regex.Matches(Html, "<textarea\b([^>]*)>(.*?)</textarea>", RegexOptions.Singleline)
            Dim name = Attr(m.Groups(1).Value, "name")
            ' Leading line breaks are trimmed and entities decoded.
            If name IsNot Nothing Then Fields(name) = WebUtility.HtmlDecode(m.Groups(2).Value.TrimStart(ControlChars.Cr, ControlChars.Lf))
        Next
        For Each m As Match In Regex.Matches(Html, "<select\b([^>]*)>(.*?)</select>", RegexOptions.Singleline)
            Dim name = Attr(m.Groups(1).Value, "name")
            Dim options = Regex.Matches(m.Groups(2).Value, "<option\b[^>]*>")
            If name Is Nothing OrElse options.Count = 0 Then Continue For
            Dim chosen = options.Cast(Of Match).FirstOrDefault(Function(o) o.Value.Contains("selected"))
            ' Without a selected option the first one is posted, as a browser does.
            Fields(name) = Attr(If(chosen, options(0)).Value, "value")
        Next
        Return Html
    End Function

    Public Shared Function Attr(ByVal tag As String, ByVal name As String) As String
        ' Finds only double-quoted attributes after whitespace, in any case; the name is used in
        ' the pattern unescaped.
        Dim m = Regex.Match(tag, "\s" & name & "=""([^""]*)""", RegexOptions.IgnoreCase)
        Return If(m.Success, WebUtility.HtmlDecode(m.Groups(1).Value), Nothing)
    End Function
End Class
