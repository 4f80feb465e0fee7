Imports System.Net

''' <summary>Drives the site as a browser does: cookies, redirects, and forms posted back with their fields.</summary>
Public Class Browser
    Private ReadOnly http As HttpClient
    Private ReadOnly home As String
    Public Property Url As String

    Public Sub New(port As Integer)
        home = "http://127.0.0.1:" & port & "/"
        ' One cookie container serves the whole client and keeps the session cookie, so a Login
        ' holds for every later call.
        http = New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer()})
        http.DefaultRequestHeaders.UserAgent.ParseAdd("Mozilla/5.0 (X11; Linux x86_64) AppleWebKit/537.36 (KHTML, like Gecko) Chrome/120.0 Safari/537.36")
    End Sub

    Public Function [Get](page As String) As String
        Return Read(http.GetAsync(home & page).Result)
    End Function

    Public Function Login(user As String, psw As String) As String
        ' Gets the login page first so that its hidden fields go back with the post, as a
        ' browser's would.
        Return Post("xmlAdmin/Default.aspx", [Get]("xmlAdmin/Default.aspx"), Fields("txtUserName", user, "txtPsw", psw), "btnLog")
    End Function

    ''' <summary>Posts the form of html back to page as the button does: its own fields, then those given (by the end of their name; Nothing leaves one out).</summary>
    Public Function Post(page As String, html As String, fields As IDictionary(Of String, String), Optional button As String = Nothing) As String
        ' The button is sent under its full name, with that name as its value.
        Return Submit(page, html, fields, If(button Is Nothing, Nothing, FullName(html, button)), Nothing, Nothing)
    End Function

    ''' <summary>Posts the form back as the n-th link with that text does, through __doPostBack.</summary>
    Public Function Click(page As String, html As String, text As String, Optional n As Integer = 0, Optional fields As IDictionary(Of String, String) = Nothing) As String
        ' Matches __doPostBack calls whose quotes appear as &#39; in the href; text goes into the
        ' pattern unescaped, and an n past the last match throws.
        Dim link = Regex.Matches(html, "__doPostBack\(&#39;([^&]*)&#39;,&#39;([^&]*)&#39;\)""[^>]*>" & text & "</a>")(n)
        Return Submit(page, html, If(fields, New Dictionary(Of String, String)), Nothing, link.Groups(1).Value, link.Groups(2).Value)
    End Function

    ''' <summary>Pairs of name and value.</summary>
    Public Shared Function Fields(ParamArray pairs As String()) As Dictionary(Of String, String)
        Dim d As New Dictionary(Of String, String)
        ' Names and values alternate; a repeated name keeps its last value, and an odd count
        ' throws.
        For i = 0 To pairs.Length - 1 Step 2
            d(pairs(i)) = pairs(i + 1)
        Next
        Return d
    End Function

    Private Function Submit(page As String, html As String, fields As IDictionary(Of String, String), button As String, target As String, argument As String) As String
        Dim form As New Dictionary(Of String, String)
        ' Collects each named input as a browser would: submit buttons are left out, an unchecked
        ' checkbox sends nothing, and a checked one without a value sends on. Only double-quoted
        ' attributes are read, and their values are decoded.
        For Each m As Match In Regex.Matches(html, "<input ([^>]*)>")
            Dim a = Regex.Matches(m.Groups(1).Value, "(\w+)=""([^""]*)""").ToDictionary(Function(x) x.Groups(1).Value, Function(x) WebUtility.HtmlDecode(x.Groups(2).Value))
            If Not a.ContainsKey("name") OrElse a.GetValueOrDefault("type") = "submit" Then Continue For
            If a.GetValueOrDefault("type") = "checkbox" AndAlso Not a.ContainsKey("checked") Then Continue For
            form(a("name")) = a.GetValueOrDefault("value", "on")
        Next
        For Each m As Match In Regex.Matches(html, "<select [^>]*name=""([^""]*)""[^>]*>(.*?)</select>", RegexOptions.Singleline)
            ' Prefers the option marked selected, else the first option; a select with no options
            ' is left out.
            Dim chosen = Regex.Match(m.Groups(2).Value, "<option selected=""selected"" value=""([^""]*)""")
            If Not chosen.Success Then chosen = Regex.Match(m.Groups(2).Value, "<option[^>]* value=""([^""]*)""")
            If chosen.Success Then form(m.Groups(1).Value) = WebUtility.HtmlDecode(chosen.Groups(1).Value)
        Next
        ' Given fields override collected ones by full name, so txtPsw is sent as a$txtPsw when
        ' the page names it so; a Nothing value drops the field.
        For Each kv In fields
            Dim name = FullName(html, kv.Key)
            If kv.Value Is Nothing Then form.Remove(name) Else form(name) = kv.Value
        Next
        If button IsNot Nothing Then form(button) = button
        ' A link postback sets these, replacing any hidden fields of the same name.
        If target IsNot Nothing Then
            form("__EVENTTARGET") = target
            form("__EVENTARGUMENT") = argument
        End If
        Return Read(http.PostAsync(home & page, New FormUrlEncodedContent(form)).Result)
    End Function

    ''' <summary>The name in html that is id or ends in $id.</summary>
    Private Shared Function FullName(html As String, id As String) As String
        ' The optional prefix must end in $, so txtPsw matches name="a$b$txtPsw" or name="txtPsw"
        ' but not name="oldtxtPsw"; the first such name in the page wins, and with none the id is
        ' used as it is.
        Dim m = Regex.Match(html, "name=""(([\w$]*\$)?" & Regex.Escape(id) & ")""")
        Return If(m.Success, m.Groups(1).Value, id)
    End Function

    Private Function Read(response As HttpResponseMessage) As String
        ' Throws on a status outside 2xx, which Site's startup loop catches in order to retry.
        response.EnsureSuccessStatusCode()
        ' The client follows redirects, so this is the path of the last request.
        Url = response.RequestMessage.RequestUri.AbsolutePath
        Return response.Content.ReadAsStringAsync().Result
    End Function
End Class
