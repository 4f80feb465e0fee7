Option Explicit On
Imports System.Xml
Imports System.Text.RegularExpressions
Imports System.Web.UI.WebControls
Namespace xmlAdmin
Partial Public Class ViewPhrase
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Same session guard as AddPhrase. The grid is bound only on the first request; postback
    ''' handlers rebind it themselves.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)

        If Session("user") Is Nothing Then
            Response.Redirect("../Default.aspx")
        End If
        If Not IsPostBack Then
            PhraseBind()
        End If

    End Sub
    ''' <summary>
    ''' Reads phrase.xml into a DataSet and binds its first table, one row per phrase, to gvPhrase,
    ''' then updates the pager links. When the read yields no table, it binds nothing and hides
    ''' TABLE4.
    ''' </summary>
    Private Sub PhraseBind()      '显示数据
        TABLE4.Visible = True
        Dim PhrasePath As String = Server.MapPath("../xml/phrase.xml")
        Dim xmlDD As New XmlDataDocument
        Dim xmlDS As DataSet = xmlDD.DataSet
        xmlDS.ReadXml(PhrasePath)
        If Not xmlDS Is Nothing AndAlso xmlDS.Tables.Count > 0 Then
            gvPhrase.DataSource = xmlDS.Tables(0)
            gvPhrase.DataBind()
            SetNavState()
        Else
            gvPhrase.DataSource = Nothing
            gvPhrase.DataBind()
            TABLE4.Visible = False
        End If


    End Sub
    Protected Sub XmlDataSource1_Transforming(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Resets to the first page and sets ViewState("search"). Nothing in this class removes that
    ''' flag, so from then on every paging, edit, update, delete and cancel handler rebinds through
    ''' SearchPhrase instead of PhraseBind.
    ''' </summary>
    Protected Sub btnSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        gvPhrase.PageIndex = 0
        ViewState("search") = 1
        SearchPhrase()

    End Sub

    ''' <summary>
    ''' Copies into an empty clone of the phrase table only the rows whose column, named by the text
    ''' of lstPhrase's selected item, equals txtPhrase exactly. Single quotes are doubled for the
    ''' Select expression, so O'Neil becomes 'O''Neil'. Any exception, such as an unknown column
    ''' name or no table, is swallowed and leaves the grid as it was.
    ''' </summary>
    Private Sub SearchPhrase()
        Dim PhrasePath As String = Server.MapPath("../xml/phrase.xml")
        Dim xmlDD As New XmlDataDocument
        Dim xmlDS As DataSet = xmlDD.DataSet
        xmlDS.ReadXml(PhrasePath)
        Try
            Dim newDataTable As DataTable = xmlDS.Tables(0).Clone
            Dim rows() As DataRow = xmlDS.Tables(0).Select(lstPhrase.SelectedItem.Text + "='" + txtPhrase.Text.Replace("'", "''") + "'")
            Dim i As Integer
            For i = 0 To rows.Length - 1
                newDataTable.ImportRow(rows(i))

            Next
            gvPhrase.DataSource = newDataTable
            gvPhrase.DataBind()
            SetNavState()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' The language code and the is_sure text are read from the row before rebinding, because the
    ''' rebind replaces the row's controls. After setting EditIndex and rebinding from the same
    ''' source as the current view, the new edit row's dropdown and checkbox are preset from those
    ''' saved values.
    ''' </summary>
    Protected Sub gvPhrase_RowEditing(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewEditEventArgs)
        Dim language As String = DirectCast(gvPhrase.Rows(e.NewEditIndex).FindControl("Label3"), Label).Text
        Dim Is_Sure As String = gvPhrase.Rows(e.NewEditIndex).Cells(6).Text
        gvPhrase.EditIndex = e.NewEditIndex
        If ViewState("search") Is Nothing Then      '当在编辑选中行时搜索选项
            PhraseBind()
        Else
            SearchPhrase()
        End If
        ' RowDataBound has already filled this dropdown from lang.xml, so here only the item whose
        ' value matches the saved code is selected.
        Dim editLanague As DropDownList = DirectCast(gvPhrase.Rows(e.NewEditIndex).Cells(5).FindControl("editLanague"), DropDownList)
        For Each item As ListItem In editLanague.Items
            If item.Value = language Then
                item.Selected = True
            End If
        Next
        Dim editIs_Sure As CheckBox = DirectCast(gvPhrase.Rows(e.NewEditIndex).Cells(3).FindControl("editIs_Sure"), CheckBox)
        If Is_Sure = "1" Then
            editIs_Sure.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' For display rows this turns the language code in Label3 into the name in lang.xml's second
    ''' column, ticks a disabled checkbox when cell 6 holds "1", numbers the row and escapes the
    ''' phrase labels. For the edit row it fills the dropdown with every language and enables the
    ''' checkbox. lang.xml is read again for each row.
    ''' </summary>
    Protected Sub gvPhrase_RowDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewRowEventArgs)
        If e.Row.RowType = DataControlRowType.DataRow Then
            If e.Row.RowIndex <> gvPhrase.EditIndex Then
                Dim lanPath As String = Server.MapPath("../xml/lang.xml")
                Dim xmD As New XmlDataDocument()
                Dim xds As DataSet = xmD.DataSet
                xds.ReadXml(lanPath)
                ' If the code is absent from lang.xml, drr is empty and drr(0) throws.
                Dim drr As DataRow() = xds.Tables(0).Select("code='" + DirectCast(e.Row.Cells(5).FindControl("Label3"), Label).Text + "'")
                DirectCast(e.Row.Cells(5).FindControl("Label4"), Label).Text = drr(0)(1).ToString()
                Dim isSure As CheckBox = DirectCast(e.Row.Cells(3).FindControl("Is_Sure"), CheckBox)
                If e.Row.Cells(6).Text = "1" Then
                    isSure.Checked = True
                End If
                isSure.Enabled = False
                ' Running number across pages: with PageSize 10, PageIndex 2 and RowIndex 3, this
                ' shows 3 + 20 + 1 = 24.
                e.Row.Cells(0).Text = Convert.ToString(e.Row.RowIndex + gvPhrase.PageIndex * gvPhrase.PageSize + 1)
                ' Label text renders as HTML, so escaping makes stored markup such as "<b>"
                ' display literally.
                DirectCast(e.Row.Cells(1).FindControl("edit1"), Label).Text = EscapeAngleBrackets(DirectCast(e.Row.Cells(1).FindControl("edit1"), Label).Text)
                DirectCast(e.Row.Cells(2).FindControl("edit2"), Label).Text = EscapeAngleBrackets(DirectCast(e.Row.Cells(2).FindControl("edit2"), Label).Text)
            Else
                Dim lanPath As String = Server.MapPath("../xml/lang.xml")
                Dim xmD As New XmlDataDocument()
                Dim xds As DataSet = xmD.DataSet
                xds.ReadXml(lanPath)

                Dim editLanague As DropDownList = DirectCast(e.Row.Cells(5).FindControl("editLanague"), DropDownList)
                editLanague.DataSource = xds.Tables(0)
                editLanague.DataTextField = xds.Tables(0).Columns(1).ColumnName
                editLanague.DataValueField = xds.Tables(0).Columns(0).ColumnName
                editLanague.DataBind()
                Dim isSure As CheckBox = DirectCast(e.Row.Cells(3).FindControl("editIs_Sure"), CheckBox)
                If e.Row.Cells(6).Text = "1" Then
                    isSure.Checked = True
                End If
                isSure.Enabled = True
                e.Row.Cells(0).Text = Convert.ToString(e.Row.RowIndex + gvPhrase.PageIndex * gvPhrase.PageSize + 1)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads the edited values, normalises the URL the same way AddPhrase does, and overwrites the
    ''' phrase whose id equals the row's DataKeys value. It then saves phrase.xml, leaves edit mode
    ''' and rebinds. If no id matches, the file is saved unchanged.
    ''' </summary>
    Protected Sub gvPhrase_RowUpdating(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewUpdateEventArgs)
        Dim id As String = gvPhrase.DataKeys(e.RowIndex).Value.ToString()
        Dim txt1 As String = DirectCast(gvPhrase.Rows(e.RowIndex).Cells(1).FindControl("Edit1"), TextBox).Text
        Dim txt2 As String = DirectCast(gvPhrase.Rows(e.RowIndex).Cells(2).FindControl("Edit2"), TextBox).Text
        Dim chkSureBox As CheckBox = DirectCast(gvPhrase.Rows(e.RowIndex).Cells(3).FindControl("editIs_Sure"), CheckBox)
        Dim Is_Sure As String = "0"
        If chkSureBox.Checked = True Then
            Is_Sure = "1"
        End If
        Dim url As String
        url = DirectCast(gvPhrase.Rows(e.RowIndex).Cells(4).FindControl("edit4"), TextBox).Text.Split("?"c)(0)
        url = url.ToLower()
        url = url.Replace("http://", "")
        url = url.Replace("https://", "")
        url = url.Replace("https:/", "")
        url = url.Replace("ftp://", "")
        Dim language As String = DirectCast(gvPhrase.Rows(e.RowIndex).Cells(5).FindControl("editLanague"), DropDownList).SelectedValue

        Dim PhrasePath As String = Server.MapPath("../xml/phrase.xml")
        Dim xmD As New XmlDocument()
        xmD.XmlResolver = Nothing
        xmD.Load(PhrasePath)

        Dim xnL As XmlNodeList = xmD.SelectSingleNode("phrases").SelectNodes("phrase")
        For Each xn As XmlNode In xnL
            If Not xn.SelectSingleNode("id").InnerText = id Then Continue For
            ' FirstChild is the CDATA node that AddPhrase creates, so setting its InnerText
            ' replaces the CDATA content; "]]>" is removed for the same reason as on insert.
            xn.SelectSingleNode("oldphrase").FirstChild.InnerText = Replace(txt1, "\]\]\>", "")   ''限定能修改数据库自动生成CDATA
            xn.SelectSingleNode("newphrase").FirstChild.InnerText = Replace(txt2, "\]\]\>", "")
            xn.SelectSingleNode("is_sure").InnerText = Is_Sure
            xn.SelectSingleNode("url").InnerText = url
            xn.SelectSingleNode("language").InnerText = language
            ' Only the first phrase with a matching id is changed.
            Exit For
        Next
        xmD.Save(PhrasePath)
        gvPhrase.EditIndex = -1
        If ViewState("search") Is Nothing Then      '当在编辑选中行时搜索选项
            PhraseBind()
        Else
            SearchPhrase()
        End If
    End Sub
    ''' <summary>
    ''' Same case-insensitive regex helper as in AddPhrase.
    ''' </summary>
    Public Shared Function Replace(ByVal input As String, ByVal patt As String, ByVal replacetext As String) As String
        ' replace(输入, 模式,     替换文本)
        Return Regex.Replace(input, patt, replacetext, RegexOptions.IgnoreCase)
    End Function
    ''' <summary>
    ''' Removes the first phrase whose id text matches the row key, saves, and rebinds from the
    ''' current source. If the current page then shows no rows and is not the first page, PageIndex
    ''' steps back by one.
    ''' </summary>
    Protected Sub gvPhrase_RowDeleting(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewDeleteEventArgs)
        Dim PhrasePath As String = Server.MapPath("../xml/phrase.xml")
        Dim id As String = gvPhrase.DataKeys(e.RowIndex).Value.ToString()
        Dim xmlDoc As New XmlDocument()
        xmlDoc.XmlResolver = Nothing
        xmlDoc.Load(PhrasePath)
        Try
            Dim xnL As XmlNodeList = xmlDoc.GetElementsByTagName("id")
            Dim i As Integer = 0
            ' i only advances on a mismatch. On a match the phrase is removed from the root and
            ' the loop exits at once, so the list, which changes as nodes are removed, is never
            ' read afterwards.
            While i < xnL.Count
                If Not xnL(i).InnerText = id Then   '循环遍历所有的id
                    i = i + 1
                    Continue While
                End If
                ' The id's parent is the phrase element and its grandparent is the root phrases
                ' element.
                xnL(i).ParentNode.ParentNode.RemoveChild(xnL(i).ParentNode)  ''移除包含有Id的一个整体节点
                Exit While
            End While
            xmlDoc.Save(PhrasePath)
            If ViewState("search") Is Nothing Then      '当在删除选中行时搜索选项
                PhraseBind()
            Else
                SearchPhrase()
            End If

            If gvPhrase.Rows.Count = 0 AndAlso gvPhrase.PageIndex > 0 Then
                gvPhrase.PageIndex = gvPhrase.PageIndex - 1
            End If

        Catch ex As XmlException

            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Leaves edit mode without saving and rebinds from whichever source the view is using.
    ''' </summary>
    Protected Sub gvPhrase_RowCancelingEdit(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewCancelEditEventArgs)
        gvPhrase.EditIndex = -1
        If ViewState("search") Is Nothing Then      '当在取消编辑框时搜索选项
            PhraseBind()
        Else
            SearchPhrase()
        End If
    End Sub
    ''' <summary>
    ''' "Next" and "Prev" stop at the last and first page; "Last" and "First" jump. The grid is
    ''' always rebound, so the new PageIndex takes effect and the pager links are refreshed.
    ''' </summary>
    Public Sub PagerButtonClick(ByVal sender As Object, ByVal e As EventArgs)
        Dim arg As String = DirectCast(sender, LinkButton).CommandArgument
        Select Case arg
            Case "Next"
                If gvPhrase.PageIndex >= gvPhrase.PageCount - 1 Then Exit Select
                gvPhrase.PageIndex += 1
            Case "Prev"
                If gvPhrase.PageIndex <= 0 Then Exit Select
                gvPhrase.PageIndex -= 1
            Case "Last"
                gvPhrase.PageIndex = gvPhrase.PageCount - 1
            Case "First"
                gvPhrase.PageIndex = 0
        End Select
        If ViewState("search") Is Nothing Then
            PhraseBind()
        Else
            SearchPhrase()
        End If
    End Sub
    ''' <summary>
    ''' Zero or one page disables every link. With two or more pages the last page is tested before
    ''' the first, so no page matches both. With PageCount 5 and PageIndex 4, only first and prev
    ''' stay enabled.
    ''' </summary>
    Public Sub SetNavState()
        If gvPhrase.PageCount <= 1 Then '只有一页或没有数据
            LBtfir.Enabled = False
            LBtpre.Enabled = False
            LBtnex.Enabled = False
            LBtlast.Enabled = False
        ElseIf gvPhrase.PageIndex = gvPhrase.PageCount - 1 Then '是最后一页
            LBtfir.Enabled = True
            LBtpre.Enabled = True
            LBtnex.Enabled = False
            LBtlast.Enabled = False
        ElseIf gvPhrase.PageIndex = 0 Then  '是首页
            LBtfir.Enabled = False
            LBtpre.Enabled = False
            LBtnex.Enabled = True
            LBtlast.Enabled = True
        Else '既不是首页也不是末页
            LBtfir.Enabled = True
            LBtpre.Enabled = True
            LBtnex.Enabled = True
            LBtlast.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Runs three checks in turn: empty, then not a positive integer without leading zeros or a
    ''' sign, then out of range. Each failure registers its own alert under a distinct key, with the
    ''' script tags written into the string.
    ''' </summary>
    Protected Sub go_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If txtPageNumber.Text.Length = 0 Then
            Dim alertStr As String = "<script language='javascript'>alert('GoTo Page Number Is Empty!')</script>"
            Me.Page.ClientScript.RegisterClientScriptBlock(Me.Page.GetType(), "_go", alertStr, False)
        Else
            Dim pageRegex As Regex = New Regex("^[1-9]\d*$")

            If Not pageRegex.IsMatch(txtPageNumber.Text) Then
                Dim alertStr As String = "<script language='javascript'>alert('Page Number Is Not Integers!')</script>"
                Me.Page.ClientScript.RegisterClientScriptBlock(Me.Page.GetType(), "_go1", alertStr, False)
            Else
                ' OrElse stops at the length test, so a 10-digit entry is rejected before
                ' Convert.ToInt32 could overflow. An entry of "3" on a grid with at least three
                ' pages sets PageIndex to 2.
                If txtPageNumber.Text.Length > 9 OrElse Convert.ToInt32(txtPageNumber.Text) > gvPhrase.PageCount OrElse Convert.ToInt32(txtPageNumber.Text) = 0 Then
                    Dim alertStr As String = "<script language='javascript'>alert('Page Not Found!')</script>"
                    Me.Page.ClientScript.RegisterClientScriptBlock(Me.Page.GetType(), "_go2", alertStr, False)
                Else
                    gvPhrase.PageIndex = Convert.ToInt32(txtPageNumber.Text) - 1
                    If ViewState("search") Is Nothing Then
                        PhraseBind()
                    Else
                        SearchPhrase()
                    End If
                    txtPageNumber.Text = ""

                End If
            End If
        End If
    End Sub

    Public Function ToCdata(ByVal strContent As String) As String
        If Not (strContent.IndexOf("&") < 0 AndAlso strContent.IndexOf("<") < 0) Then

        End If
        Return strContent
    End Function
    ''''转换 "<"">"
    Public Function EscapeAngleBrackets(ByVal strContent As String) As String
        ' Replaces only when either bracket is present: "a<b>" becomes "a&lt;b&gt;". Ampersands
        ' are left alone, so stored "&lt;" still renders as "<".
        If Not (strContent.IndexOf("<") < 0 AndAlso strContent.IndexOf(">") < 0) Then
            strContent = strContent.Replace("<", "&lt;").Replace(">", "&gt;")
        End If
        Return strContent
    End Function
End Class
End Namespace
