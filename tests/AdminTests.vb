''' <summary>
''' Checks the admin login pages end to end through Browser against the shared Site. It covers the
''' home page link, right and wrong logins, pages opened without a session, and a password change
''' that rewrites xmlAdmin/xml/user.xml. SiteTests restores user.xml to admin/admin before each
''' test, and each test gets a Browser with no cookies, so no test depends on another.
''' </summary>
<Collection("site")>
Public Class AdminTests
    Inherits SiteTests

    Public Sub New(site As Site)
        MyBase.New(site)
    End Sub

    <Fact>
    Public Sub HomePageOpens()
        Assert.Contains("href=""xmlAdmin/Default.aspx""", browser.Get("Default.aspx"))
    End Sub

    <Fact>
    Public Sub RightLoginGoesToWelcomeWithTheMenu()
        Dim html = browser.Login("admin", "admin")
        ' Browser.Url is the path after redirects, so a right login ends on Welcome.
        Assert.Equal("/xmlAdmin/Welcome.aspx", browser.Url)
        For Each page In {"Welcome", "AddPhrase", "ViewPhrase", "ChangePassword"}
            Assert.Contains("href=""" & page & ".aspx""", html)
        Next
    End Sub

    <Fact>
    Public Sub WrongLoginShowsTheAlert()
        Assert.Contains("alert('User or Password Is Wrong!');", browser.Login("admin", "wrong"))
        Assert.Equal("/xmlAdmin/Default.aspx", browser.Url)
    End Sub

    <Fact>
    Public Sub AdminPagesWithoutASessionSendTheVisitorAway()
        browser.Get("xmlAdmin/ChangePassword.aspx")
        Assert.Equal("/xmlAdmin/Default.aspx", browser.Url)
        browser.Get("xmlAdmin/AddPhrase.aspx")
        ' Unlike ChangePassword, these two pages send the visitor to the site root's Default.aspx.
        Assert.Equal("/Default.aspx", browser.Url)
        browser.Get("xmlAdmin/ViewPhrase.aspx")
        Assert.Equal("/Default.aspx", browser.Url)
    End Sub

    <Fact>
    Public Sub ChangePasswordWritesUserXmlAndTheLoginTakesIt()
        browser.Login("admin", "admin")
        Dim page = browser.Get("xmlAdmin/ChangePassword.aspx")
        ' The validators name the field's full client id, hence the \w+ prefix.
        Assert.Matches("RequiredFieldValidatorUserName.controltovalidate = ""\w+txtUserName""", page)
        Assert.Matches("CompareValidator1.controltocompare = ""\w+txtPsw""", page)
        Dim fields = Browser.Fields("txtUserName", "boss", "txtPsw", "s3cret", "txtConfrim", "s3cret")
        ' The cancel button leaves user.xml as it was and does not echo the typed name back.
        Dim html = browser.Post("xmlAdmin/ChangePassword.aspx", page, fields, "btnCanle1")
        Assert.Contains("username=""admin"" psw=""admin""", site.Data("xmlAdmin/xml/user.xml"))
        Assert.DoesNotContain("value=""boss""", html)
        ' Posts from the cancel reply so that its form state goes along; this time the edit button
        ' writes the new pair.
        html = browser.Post("xmlAdmin/ChangePassword.aspx", html, fields, "btnEdit")
        Assert.Contains("_labInfo""", html)
        Assert.Contains("username=""boss"" psw=""s3cret""", site.Data("xmlAdmin/xml/user.xml"))
        ' The old pair now stays on the login page.
        browser.Login("admin", "admin")
        Assert.Equal("/xmlAdmin/Default.aspx", browser.Url)
        browser.Login("boss", "s3cret")
        Assert.Equal("/xmlAdmin/Welcome.aspx", browser.Url)
    End Sub

    <Fact>
    Public Sub TestPageShowsTheStoredTextAndKeepsWhatWasTyped()
        Dim html = browser.Get("xmlAdmin/test.aspx")
        Assert.Contains("value=""BrareRa test text""", html)
        Assert.Contains("value=""typed here""", browser.Post("xmlAdmin/test.aspx", html, Browser.Fields("TextBox1", "typed here")))
    End Sub
End Class
