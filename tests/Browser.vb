Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions

''' <summary>
''' Drives the running site as a browser does: keeps cookies, follows redirects, and posts a page's
''' form back with its hidden fields and the current values of its controls.
''' </summary>
Public Class Browser
    Public Shared ReadOnly Root As New Uri(If(Environment.GetEnvironmentVariable("QUAVINOR_URL"), "http://127.0.0.1:8080/"))
    Private ReadOnly _client As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer(), .AllowAutoRedirect = True})
    Public Property Html As String
    Public Property Url As Uri

    ''' <summary>Opens a page, signed in as user (with password user's name part) unless user is Nothing.</summary>
    Public Shared Function SignedIn(ByVal user As String, Optional ByVal path As String = "default.aspx") As Browser
        Dim b As New Browser()
        If user IsNot Nothing Then
            b.Open("login.aspx?ReturnUrl=default.aspx")
            b.Submit("ButtonLogin", New Dictionary(Of String, String) From {{"TextBoxUser", user}, {"TextBoxPassword", user.Split("@"c)(0)}})
        End If
        b.Open(path)
        Return b
    End Function

    Public Function Open(ByVal path As String) As Browser
        Return Send(New HttpRequestMessage(HttpMethod.Get, New Uri(Root, path)))
    End Function

    ''' <summary>Clicks a submit button, with the given controls changed first.</summary>
    Public Function Submit(ByVal button As String, Optional ByVal changes As Dictionary(Of String, String) = Nothing) As Browser
        Dim fields As Dictionary(Of String, String) = Form(changes)
        fields(button) = "x"
        Return Post(fields)
    End Function

    ''' <summary>Posts back as a link button, a grid command or an auto-postback control does.</summary>
    Public Function PostBack(ByVal target As String, Optional ByVal changes As Dictionary(Of String, String) = Nothing, Optional ByVal argument As String = "") As Browser
        Dim fields As Dictionary(Of String, String) = Form(changes)
        fields("__EVENTTARGET") = target
        fields("__EVENTARGUMENT") = argument
        Return Post(fields)
    End Function

    ''' <summary>The name that the link button with that text posts back as, in the grid row that shows key.</summary>
    Public Function LinkTarget(ByVal text As String, ByVal key As String) As String
        For Each row As Match In Regex.Matches(Html, "<tr[^>]*>.*?</tr>", RegexOptions.Singleline)
            Dim link As Match = Regex.Match(row.Value, "__doPostBack\(&#39;([^&]+)&#39;[^>]*>" & text & "</a>")
            If row.Value.Contains(">" & key & "</td>") AndAlso link.Success Then Return link.Groups(1).Value
        Next
        Throw New InvalidOperationException("no " & text & " link in the row of " & key)
    End Function


    ''' <summary>Pages through the grid from the page shown until a row shows key; False when none does.</summary>
    Public Function FindRow(ByVal key As String) As Boolean
        Dim page As Integer = 1
        Do
            If Html.Contains(">" & key & "</td>") Then Return True
            page += 1
            Dim link As Match = Regex.Match(Html, "__doPostBack\(&#39;([^&]+)&#39;,&#39;&#39;\)"">" & page & "</a>")
            If Not link.Success Then Return False
            PostBack(link.Groups(1).Value)
        Loop
    End Function

    ''' <summary>The texts of the options of a list box or drop-down list.</summary>
    Public Function Options(ByVal name As String) As List(Of String)
        Dim list As Match = Regex.Match(Html, "<select[^>]*name=""" & name & """[^>]*>(.*?)</select>", RegexOptions.Singleline)
        Return Regex.Matches(list.Groups(1).Value, "<option[^>]*>([^<]*)</option>").Select(Function(m) WebUtility.HtmlDecode(m.Groups(1).Value).Trim()).ToList()
    End Function
    Private Function Post(ByVal fields As Dictionary(Of String, String)) As Browser
        Dim action As String = WebUtility.HtmlDecode(Regex.Match(Html, "<form[^>]*action=""([^""]*)""").Groups(1).Value)
        Dim request As New HttpRequestMessage(HttpMethod.Post, New Uri(Url, action))
        request.Content = New FormUrlEncodedContent(fields)
        Return Send(request)
    End Function

    Private Function Send(ByVal request As HttpRequestMessage) As Browser
        Dim response As HttpResponseMessage = _client.Send(request)
        Html = response.Content.ReadAsStringAsync().Result
        Url = response.RequestMessage.RequestUri
        Return Me
    End Function

    ''' <summary>The fields that the page's form posts, as a browser would send them.</summary>
    Public Function Form(Optional ByVal changes As Dictionary(Of String, String) = Nothing) As Dictionary(Of String, String)
        Dim fields As New Dictionary(Of String, String)
        For Each m As Match In Regex.Matches(Html, "<input\s[^>]*>", RegexOptions.IgnoreCase)
            Dim name As String = Attr(m.Value, "name")
            Dim type As String = If(Attr(m.Value, "type"), "text").ToLower()
            If name Is Nothing OrElse m.Value.Contains("disabled=") OrElse type = "submit" OrElse type = "image" Then Continue For
            If (type = "checkbox" OrElse type = "radio") AndAlso Not m.Value.Contains("checked=") Then Continue For
            fields(name) = If(Attr(m.Value, "value"), If(type = "checkbox", "on", ""))
        Next
        For Each m As Match In Regex.Matches(Html, "<select\s([^>]*)>(.*?)</select>", RegexOptions.Singleline)
            Dim name As String = Attr(m.Groups(1).Value, "name")
            If m.Groups(1).Value.Contains("disabled=") Then Continue For
            Dim options As MatchCollection = Regex.Matches(m.Groups(2).Value, "<option([^>]*)>")
            Dim chosen As Match = options.FirstOrDefault(Function(o) o.Value.Contains("selected="))
            If chosen Is Nothing Then chosen = options.FirstOrDefault()
            If chosen IsNot Nothing Then fields(name) = Attr(chosen.Value, "value")
        Next
        For Each m As Match In Regex.Matches(Html, "<textarea\s([^>]*)>(.*?)</textarea>", RegexOptions.Singleline)
            fields(Attr(m.Groups(1).Value, "name")) = Regex.Replace(WebUtility.HtmlDecode(m.Groups(2).Value), "^\r?\n", "")
        Next
        If changes IsNot Nothing Then
            For Each change In changes
                If change.Value Is Nothing Then fields.Remove(change.Key) Else fields(change.Key) = change.Value
            Next
        End If
        Return fields
    End Function

    ''' <summary>The value of a text box, or the value of the selected item of a list.</summary>
    Public Function Value(ByVal name As String) As String
        Dim result As String = Nothing
        Form().TryGetValue(name, result)
        Return result
    End Function

    Private Shared Function Attr(ByVal tag As String, ByVal name As String) As String
        Dim m As Match = Regex.Match(tag, "(?:^|\s)" & name & "=""([^""]*)""", RegexOptions.IgnoreCase)
        Return If(m.Success, WebUtility.HtmlDecode(m.Groups(1).Value), Nothing)
    End Function
End Class
