Imports System.Xml
Namespace xmlAdmin
Public Class ChangePassword
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "
    Protected labInfo As System.Web.UI.WebControls.Label
    Protected txtUserName As System.Web.UI.WebControls.TextBox
    Protected RequiredFieldValidatorUserName As System.Web.UI.WebControls.RequiredFieldValidator
    Protected txtPsw As System.Web.UI.WebControls.TextBox
    Protected RequiredFieldValidatortxtPsw As System.Web.UI.WebControls.RequiredFieldValidator
    Protected txtConfrim As System.Web.UI.WebControls.TextBox
    Protected RequiredFieldValidatortxtConfrim As System.Web.UI.WebControls.RequiredFieldValidator
    Protected CompareValidator1 As System.Web.UI.WebControls.CompareValidator
    Protected btnEdit As System.Web.UI.WebControls.Button
    Protected btnCanle1 As System.Web.UI.WebControls.Button

#End Region

    ''' <summary>
    ''' Any request whose session lacks the admin login id is sent to the admin login page, so the
    ''' edit and cancel handlers are only reached after login.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        '在此处放置使用代码以初始化页面
        If Session(PageConst.KEY_ADMIN_LOGIN_ID) Is Nothing Then
            Response.Redirect(PageConst.PAGE_ADMIN_LOGIN)
        End If

    End Sub

    ''' <summary>
    ''' Overwrites the stored admin name and password with the form values by editing the admin XML
    ''' file in place, then clears the form and shows labInfo.
    ''' </summary>
    Protected Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim preUserName, prePsw As String

        Dim xmlDoc As New XmlDocument()
        ' With no resolver, no external resources referenced by the file are fetched while it
        ' loads.
        xmlDoc.XmlResolver = Nothing


        xmlDoc.Load(Server.MapPath(PageConst.PAGE_ADMIN_PATH))

        ' If the path matches nothing, xn is Nothing and reading its Attributes throws a
        ' NullReferenceException, which the XmlException catch does not handle.
        Dim xn As XmlNode = xmlDoc.SelectSingleNode(PageConst.PAGE_ADMIN_USER)
        preUserName = txtUserName.Text
        prePsw = txtPsw.Text
        Try

            Dim xnAttr As XmlAttributeCollection = xn.Attributes
            ' Only attributes already on the node are changed; a missing name or password
            ' attribute is not added.
            For i As Integer = 0 To xnAttr.Count - 1
                If xnAttr.Item(i).Name = PageConst.PAGE_ADMIN_USER_NAME Then
                    xnAttr.Item(i).InnerText = preUserName
                End If
                If xnAttr.Item(i).Name = PageConst.PAGE_ADMIN_USER_PSW Then
                    xnAttr.Item(i).Value = prePsw
                End If

            Next

            ' The whole document is written back to the same mapped path it was loaded from.
            xmlDoc.Save(Server.MapPath(PageConst.PAGE_ADMIN_PATH))
        Catch xe As XmlException
            Throw xe
        End Try
        ' Reached only after a successful save, so showing labInfo means the file was written.
        txtUserName.Text = ""
        txtPsw.Text = ""
        txtConfrim.Text = ""
        labInfo.Visible = True

    End Sub

    ''' <summary>
    ''' Cancel only clears the form and hides labInfo; the XML file is left unchanged.
    ''' </summary>
    Protected Sub btnCanle1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        txtUserName.Text = ""
        txtPsw.Text = ""
        txtConfrim.Text = ""
        labInfo.Visible = False
    End Sub

End Class
End Namespace
