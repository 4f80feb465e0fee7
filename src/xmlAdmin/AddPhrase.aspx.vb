Option Explicit On
Imports System.Xml
Imports System.Text.RegularExpressions
Namespace xmlAdmin
Partial Public Class AddPhrase
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' A request with no "user" session value is sent to the Default.aspx one folder up, and
    ''' Response.Redirect ends the response there. Only the first request hides the confirmation
    ''' label and fills the language list, so postbacks keep what the user picked.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)

        If Session("user") Is Nothing Then
            Response.Redirect("../Default.aspx")
        End If

        If Not IsPostBack Then
            labInfo.Visible = False
            LanguageBind()
        End If

    End Sub

    ''' <summary>
    ''' Reads lang.xml into a DataSet and binds its first table to lstLanguage, with column 0 as
    ''' each option's value and column 1 as its visible text. For every row it also appends that
    ''' row's "catagory" value and a select tag to the text already in ltlLanguage.
    ''' </summary>
    Private Sub LanguageBind()
        lstLanguage.Items.Clear()
        Dim lanPath As String = Server.MapPath("../xml/lang.xml")
        Dim xmlDD As New XmlDataDocument

        Dim xmlDS As DataSet = xmlDD.DataSet

        xmlDS.ReadXml(lanPath)
        For Each xDr As DataRow In xmlDS.Tables(0).Rows
            ltlLanguage.Text = ltlLanguage.Text & xDr("catagory").ToString & "<select id=""code"" runat=""server"" class=""langcss"" name=""" & xDr("code").ToString & """>"
        Next
        lstLanguage.DataSource = xmlDS.Tables(0)
        lstLanguage.DataTextField = xmlDS.Tables(0).Columns(1).ColumnName
        lstLanguage.DataValueField = xmlDS.Tables(0).Columns(0).ColumnName
        lstLanguage.DataBind()
    End Sub

    ''' <summary>
    ''' Builds one phrase element with id, oldphrase, newphrase, is_sure, url and language children,
    ''' appends it under the root phrases element, and writes phrase.xml back in place. The form is
    ''' cleared and labInfo shown only when no exception escaped the Try block.
    ''' </summary>
    Protected Sub btnAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim xmlPath As String = Server.MapPath("../xml/phrase.xml")
        Dim Is_Sure As String
        If chkHtml.Checked = True Then
            Is_Sure = "1"
        Else
            Is_Sure = "0"
        End If
        Try
            Dim xmlDoc As New XmlDocument
            xmlDoc.XmlResolver = Nothing
            xmlDoc.Load(xmlPath)
            Dim xm As XmlNode = xmlDoc.SelectSingleNode("phrases")
            Dim xp As XmlElement = xmlDoc.CreateElement("phrase")
            Dim xId As XmlElement = xmlDoc.CreateElement("id")
            ' GetId loads phrase.xml a second time on its own to work out the next id.
            xId.InnerText = GetId()
            xp.AppendChild(xId)

            Dim xValue As String
            Dim xOldphrase As XmlElement = xmlDoc.CreateElement("oldphrase")
            xValue = txtOldPhrase.Text
            ' Only the old phrase is trimmed; the new phrase is stored exactly as typed.
            xValue = xValue.Trim()
            ' The pattern is a regular expression matching the literal "]]>". Removing it lets the
            ' text sit inside a CDATA section, which cannot contain that sequence; "a]]>b" is
            ' stored as "ab".
            Dim xOldCdata As XmlCDataSection = xmlDoc.CreateCDataSection(Replace(xValue, "\]\]\>", ""))
            xOldphrase.AppendChild(xOldCdata)
            xp.AppendChild(xOldphrase)

            Dim xNewphrase As XmlElement = xmlDoc.CreateElement("newphrase")
            Dim xNewCdata As XmlCDataSection = xmlDoc.CreateCDataSection(Replace(txtNewPhrase.Text, "\]\]\>", ""))
            xNewphrase.AppendChild(xNewCdata)
            xp.AppendChild(xNewphrase)

            Dim xIs_Sure As XmlElement = xmlDoc.CreateElement("is_sure")
            xIs_Sure.InnerText = Is_Sure
            xp.AppendChild(xIs_Sure)

            Dim xUrl As XmlElement = xmlDoc.CreateElement("url")
            Dim url As String
            url = txtUrl.Text.Split("?"c)(0)
            url = url.ToLower()
            url = url.Replace("http://", "")
            url = url.Replace("https://", "")
            url = url.Replace("https:/", "")
            url = url.Replace("ftp://", "")
            xUrl.InnerText = url
            xp.AppendChild(xUrl)

            Dim xLanguage As XmlElement = xmlDoc.CreateElement("language")
            xLanguage.InnerText = lstLanguage.SelectedValue
            xp.AppendChild(xLanguage)

            xm.AppendChild(xp)
            xmlDoc.Save(xmlPath)
        Catch ex As XmlException
            ' XmlException is thrown again, and other exceptions propagate anyway, so a failed
            ' load or save skips the form reset below.
            Throw ex
        End Try
        txtOldPhrase.Text = ""
        txtNewPhrase.Text = ""
        txtUrl.Text = ""
        If chkHtml.Checked = True Then
            chkHtml.Checked = False
        End If
        labInfo.Visible = True

    End Sub

    ''' <summary>
    ''' Returns one more than the id of the last phrase in document order, not the largest id. With
    ''' ids 1, 5, 3 it returns "4", and with no phrase elements it returns "1". A non-numeric id
    ''' makes Convert.ToInt32 throw.
    ''' </summary>
    Private Function GetId() As String
        Dim i As Integer = 0
        Dim xmlDoc As New XmlDocument
        xmlDoc.XmlResolver = Nothing
        Dim xmlPath As String = Server.MapPath("../xml/phrase.xml")
        xmlDoc.Load(xmlPath)
        Dim xNode As XmlNode
        For Each xNode In xmlDoc.SelectSingleNode("phrases").SelectNodes("phrase")
            i = Convert.ToInt32(xNode.SelectSingleNode("id").InnerText)
        Next
        i = i + 1
        Return i.ToString()
    End Function
    ''' <summary>
    ''' Case-insensitive regex replacement: patt is a pattern, not literal text.
    ''' </summary>
    Public Shared Function Replace(ByVal input As String, ByVal patt As String, ByVal replacetext As String) As String
        ' replace(输入, 模式,     替换文本)
        Return Regex.Replace(input, patt, replacetext, RegexOptions.IgnoreCase)
    End Function
    ''' <summary>
    ''' Cancel clears the fields and hides labInfo without touching phrase.xml.
    ''' </summary>
    Protected Sub btnCanle1_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        txtOldPhrase.Text = ""
        txtNewPhrase.Text = ""
        txtUrl.Text = ""
        If chkHtml.Checked = True Then
            chkHtml.Checked = False
        End If

        labInfo.Visible = False
    End Sub
End Class
End Namespace
