Imports System.Net

''' <summary>Drives the site as a browser does: cookies, redirects, and forms posted back with their fields.</summary>
Public Class Browser
    Private ReadOnly http As HttpClient
    Private ReadOnly home As String
    Public Property Url As String

    Public Sub New(port As Integer)
        home = "http://127.0.0.1:" & port & "/"
        http = New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer()})
        http.DefaultRequestHeaders.UserAgent.ParseAdd("Mozilla/5.0 (X11; Linux x86_64) AppleWebKit/537.36 (KHTML, like Gecko) Chrome/120.0 Safari/537.36")
    End Sub

    Public Function [Get](page As String) As String
        Return Read(http.GetAsync(home & page).Result)
    End Function

    ''' <summary>Posts the form of html back to page: its own fields, then those given (by the end of their name; Nothing leaves one out),
    ''' then the clicked button, or the link's __EVENTTARGET and __EVENTARGUMENT.</summary>
    Public Function Post(page As String, html As String, fields As IDictionary(Of String, String),
                         Optional button As String = Nothing, Optional target As String = Nothing, Optional argument As String = "") As String
        Dim form As New Dictionary(Of String, String)
        For Each m As Match In Regex.Matches(html, "<input ([^>]*)>")
            Dim a = Attributes(m.Groups(1).Value)
            If Not a.ContainsKey("name") OrElse a.GetValueOrDefault("type") = "submit" Then Continue For
            If a.GetValueOrDefault("type") = "checkbox" AndAlso Not a.ContainsKey("checked") Then Continue For
            form(a("name")) = a.GetValueOrDefault("value", "on")
        Next
        For Each m As Match In Regex.Matches(html, "<select [^>]*name=""([^""]*)""[^>]*>(.*?)</select>", RegexOptions.Singleline)
            Dim chosen = Regex.Match(m.Groups(2).Value, "<option selected=""selected"" value=""([^""]*)""")
            If Not chosen.Success Then chosen = Regex.Match(m.Groups(2).Value, "<option[^>]* value=""([^""]*)""")
            If chosen.Success Then form(m.Groups(1).Value) = WebUtility.HtmlDecode(chosen.Groups(1).Value)
        Next
        For Each kv In fields
            Dim name = FullName(html, kv.Key)
            If kv.Value Is Nothing Then form.Remove(name) Else form(name) = kv.Value
        Next
        If button IsNot Nothing Then form(FullName(html, button)) = button
        If target IsNot Nothing Then
            form("__EVENTTARGET") = FullName(html, target)
            form("__EVENTARGUMENT") = argument
        End If
        Return Read(http.PostAsync(home & page, New FormUrlEncodedContent(form)).Result)
    End Function

    ''' <summary>The name in html that is id or ends in $id.</summary>
    Public Shared Function FullName(html As String, id As String) As String
        Dim m = Regex.Match(html, "[""';](([\w$]*\$)?" & Regex.Escape(id) & ")[""'&]")
        Return If(m.Success, m.Groups(1).Value, id)
    End Function

    Private Shared Function Attributes(tag As String) As Dictionary(Of String, String)
        Return Regex.Matches(tag, "(\w+)=""([^""]*)""").ToDictionary(Function(m) m.Groups(1).Value, Function(m) WebUtility.HtmlDecode(m.Groups(2).Value))
    End Function

    Private Function Read(response As HttpResponseMessage) As String
        response.EnsureSuccessStatusCode()
        Url = response.RequestMessage.RequestUri.AbsolutePath
        Return response.Content.ReadAsStringAsync().Result
    End Function
End Class
