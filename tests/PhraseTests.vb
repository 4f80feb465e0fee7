Imports System.Xml.Linq

''' <summary>
''' Exercises the phrase pages in xmlAdmin through Browser while logged in as admin: adding,
''' listing, exact search, inline edit, delete and the pager. Tests that need known rows write
''' xml/phrase.xml at the site root with Seed before they load a page. They then check both the grid
''' in the returned HTML and the file on disk. Each post or click uses the HTML of the previous
''' reply, so the page's own form state travels with it.
''' </summary>
<Collection("site")>
Public Class PhraseTests
    Inherits SiteTests

    Private Const View As String = "xmlAdmin/ViewPhrase.aspx"

    Public Sub New(site As Site)
        MyBase.New(site)
        ' Runs after SiteTests has reset the data, so the pristine admin/admin pair still logs in.
        browser.Login("admin", "admin")
    End Sub

    ''' <summary>Writes phrase.xml with one phrase a row of old phrase, new phrase, is_sure, url and language.</summary>
    Private Sub Seed(ParamArray rows As String()())
        Dim root As New XElement("phrases")
        For i = 0 To rows.Length - 1
            Dim r = rows(i)
            ' Ids run 1, 2, 3 in row order; both phrases go into CDATA so that markup in them
            ' stays literal text.
            root.Add(New XElement("phrase", New XElement("id", i + 1), New XElement("oldphrase", New XCData(r(0))), New XElement("newphrase", New XCData(r(1))),
                                  New XElement("is_sure", r(2)), New XElement("url", r(3)), New XElement("language", r(4))))
        Next
        root.Save(Path.Combine(site.Root, "xml/phrase.xml"))
    End Sub

    Private Function Phrases() As List(Of XElement)
        Return XDocument.Parse(site.Data("xml/phrase.xml")).Root.Elements("phrase").ToList()
    End Function

    ''' <summary>The grid's rows as "number old phrase".</summary>
    Private Shared Function Rows(html As String) As List(Of String)
        ' For <td>2</td><td><span id="x_edit1_1">two</span> this gives "2 two"; the text stays as
        ' the page encoded it.
        Return Regex.Matches(html, "<td>(\d+)</td><td><span id=""\w+_edit1_\d+"">(.*?)</span>").Select(Function(m) m.Groups(1).Value & " " & m.Groups(2).Value).ToList()
    End Function

    ''' <summary>Whether First, Prev, Next and Last are enabled (links with an href).</summary>
    Private Shared Function Enabled(html As String) As Boolean()
        ' A pager link counts as enabled only when href directly follows its id.
        Return {"LBtfir", "LBtpre", "LBtnex", "LBtlast"}.Select(Function(l) Regex.IsMatch(html, "id=""\w+_" & l & """ href=")).ToArray()
    End Function

    Private Sub SeedThreePages()
        ' Makes 23 rows, p1 to p23. At ten rows a page, as the pager test shows, that is two full
        ' pages and a third page of three rows.
        Seed(Enumerable.Range(1, 23).Select(Function(i) {"p" & i, "n", "0", "a.org", "en"}).ToArray())
    End Sub

    <Fact>
    Public Sub AddAppendsPhrasesWithTheNextId()
        Dim page = browser.Get("xmlAdmin/AddPhrase.aspx")
        Assert.Contains("<option value=""zh"">Chinese</option>", page)
        Assert.Matches("RequiredFieldValidatorOldPhrase.controltovalidate = ""\w+txtOldPhrase""", page)
        Assert.Matches("RequiredFieldValidatortxtNewPhrase.controltovalidate = ""\w+txtNewPhrase""", page)
        Dim html = browser.Post("xmlAdmin/AddPhrase.aspx", page, Browser.Fields("txtOldPhrase", " <b>old</b> ", "txtNewPhrase", "<i>new</i>",
                                "chkHtml", "on", "txtUrl", "HTTP://Www.Example.com/A/b.aspx?x=1", "lstLanguage", "zh"), "btnAdd")
        Assert.Contains("_labInfo""", html)
        html = browser.Post("xmlAdmin/AddPhrase.aspx", html, Browser.Fields("txtOldPhrase", "two", "txtNewPhrase", "zwei", "txtUrl", "ftp://x.org/", "lstLanguage", "en"), "btnAdd")
        Dim p = Phrases()
        Assert.Equal({"1", "<b>old</b>", "<i>new</i>", "1", "www.example.com/a/b.aspx", "zh"}, p(0).Elements().Select(Function(e) e.Value))
        Assert.Equal({"2", "two", "zwei", "0", "x.org/", "en"}, p(1).Elements().Select(Function(e) e.Value))
        ' The cancel button clears the typed fields, shows no info label and writes nothing.
        html = browser.Post("xmlAdmin/AddPhrase.aspx", html, Browser.Fields("txtOldPhrase", "three", "txtUrl", "y.org"), "btnCanle1")
        Assert.DoesNotContain("_labInfo""", html)
        Assert.DoesNotContain("y.org", html)
        Assert.Equal(2, Phrases().Count)
    End Sub

    <Fact>
    Public Sub ViewListsPhrasesEscapedWithLanguageNames()
        Seed({"<b>old</b>", "new", "1", "a.org", "zh"}, {"two", "zwei", "0", "b.org", "en"})
        Dim html = browser.Get(View)
        ' Markup in a phrase is shown encoded, and the code zh is shown as Chinese.
        Assert.Equal({"1 &lt;b&gt;old&lt;/b&gt;", "2 two"}, Rows(html))
        ' An is_sure of 1 gives a checked box, and 0 gives an unchecked one.
        Assert.Matches("_Is_Sure_0"" type=""checkbox""[^>]*checked=""checked""", html)
        Assert.DoesNotMatch("_Is_Sure_1"" type=""checkbox""[^>]*checked=""checked""", html)
        Assert.Matches("<td>a.org</td><td><span id=""\w+_Label4_0"">Chinese</span>", html)
    End Sub

    <Fact>
    Public Sub SearchFindsTheExactMatchOnly()
        Seed({"two", "zwei", "0", "a.org", "en"}, {"twofold", "zweifach", "0", "b.org", "en"}, {"it's", "es ist", "0", "a.org", "en"})
        ' Search is exact: two finds two but not twofold.
        Dim html = browser.Post(View, browser.Get(View), Browser.Fields("txtPhrase", "two", "lstPhrase", "oldphrase"), "btnSearch")
        Assert.Equal({"1 two"}, Rows(html))
        html = browser.Post(View, html, Browser.Fields("txtPhrase", "a.org", "lstPhrase", "url"), "btnSearch")
        ' The first column is the position in the results, not the id: it's has id 3 yet shows as
        ' 2.
        Assert.Equal({"1 two", "2 it's"}, Rows(html))
        html = browser.Post(View, html, Browser.Fields("txtPhrase", "it's", "lstPhrase", "oldphrase"), "btnSearch")
        ' An apostrophe in the search text still finds its row.
        Assert.Equal({"1 it's"}, Rows(html))
    End Sub

    <Fact>
    Public Sub EditKeepsTheLanguageAndUpdateWritesPhraseXml()
        Seed({"one", "eins", "0", "a.org", "en"}, {"two", "zwei", "1", "b.org", "zh"})
        ' n = 1 picks the second row's Edit link; edit mode preselects that row's language and
        ' is_sure.
        Dim html = browser.Click(View, browser.Get(View), "Edit", 1)
        Assert.Contains("<option selected=""selected"" value=""zh"">Chinese</option>", html)
        Assert.Matches("_editIs_Sure_1"" type=""checkbox""[^>]*checked=""checked""", html)
        ' Cancel drops the typed phrase: the file keeps zwei and the grid leaves edit mode.
        html = browser.Click(View, html, "Cancel", 0, Browser.Fields("Edit2", "changed"))
        Assert.Equal("zwei", Phrases()(1).Element("newphrase").Value)
        Assert.Equal({"1 one", "2 two"}, Rows(html))
        ' The preselected language and the checked box ride along in the form, so only the phrase
        ' and url change; the url is cut to c.org/p, as on Add.
        html = browser.Click(View, browser.Click(View, html, "Edit", 1), "Update", 0, Browser.Fields("Edit2", "<u>neu</u>", "edit4", "Https://C.org/p?q=1"))
        Assert.Equal({"2", "two", "<u>neu</u>", "1", "c.org/p", "zh"}, Phrases()(1).Elements().Select(Function(e) e.Value))
        Assert.Contains("&lt;u&gt;neu&lt;/u&gt;", html)
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheRow()
        Seed({"one", "eins", "0", "a.org", "en"}, {"two", "zwei", "0", "b.org", "en"})
        Dim html = browser.Click(View, browser.Get(View), "Delete", 0)
        Assert.Equal({"1 two"}, Rows(html))
        ' Deleting does not renumber ids: the remaining phrase keeps id 2 while the grid shows it
        ' as row 1.
        Assert.Equal({"2"}, Phrases().Select(Function(p) p.Element("id").Value))
    End Sub

    <Fact>
    Public Sub PagerLinksMoveAndSetTheirStates()
        SeedThreePages()
        Dim html = browser.Get(View)
        Assert.Equal("1 p1", Rows(html)(0))
        ' On the first page, First and Prev are disabled. In the middle all four are enabled, and
        ' on the last page Next and Last are disabled.
        Assert.Equal({False, False, True, True}, Enabled(html))
        html = browser.Click(View, html, "Next")
        Assert.Equal("11 p11", Rows(html)(0))
        Assert.Equal({True, True, True, True}, Enabled(html))
        html = browser.Click(View, html, "Last")
        Assert.Equal({"21 p21", "22 p22", "23 p23"}, Rows(html))
        Assert.Equal({True, True, False, False}, Enabled(html))
        html = browser.Click(View, html, "Prev")
        Assert.Equal("11 p11", Rows(html)(0))
        html = browser.Click(View, html, "First")
        Assert.Equal("1 p1", Rows(html)(0))
    End Sub

    <Fact>
    Public Sub GoToPageMovesOrShowsItsAlert()
        SeedThreePages()
        Dim html = browser.Post(View, browser.Get(View), Browser.Fields("txtPageNumber", "3"), "go")
        Assert.Equal("21 p21", Rows(html)(0))
        ' Empty text, text that is not a number, and a page past the third each give their own
        ' alert.
        For Each c In {({"", "GoTo Page Number Is Empty!"}), ({"abc", "Page Number Is Not Integers!"}), ({"4", "Page Not Found!"})}
            html = browser.Post(View, html, Browser.Fields("txtPageNumber", c(0)), "go")
            Assert.Contains("<script language='javascript'>alert('" & c(1) & "')</script>", html)
            ' The alert script must come as plain markup, not inside a CDATA section.
            Assert.DoesNotMatch("CDATA\[\s*<script language", html)
        Next
    End Sub
End Class
