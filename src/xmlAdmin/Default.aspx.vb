Option Explicit On
Imports System.Xml
Namespace xmlAdmin
Partial Public Class [Default]
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Compares the typed name and password with the username and psw attributes of the first
    ''' admins/user element in xml/user.xml; any later user elements are never consulted.
    ''' </summary>
    Protected Sub btnLog_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim userName, psw, alertMsg As String
        Dim XmlDoc As New XmlDocument()
        XmlDoc.XmlResolver = Nothing
        XmlDoc.Load(Server.MapPath("xml/user.xml"))
        Dim node As XmlNode = XmlDoc.SelectSingleNode("admins/user")
        userName = node.Attributes("username").Value
        psw = node.Attributes("psw").Value

        If userName = txtUserName.Text AndAlso psw = txtPsw.Text Then
            ' The Session("user") value set here is what the admin pages check in Page_Load before
            ' doing anything. A mismatch instead registers an alert script under a fixed key.
            Session("user") = userName
            Response.Redirect("Welcome.aspx")
        Else
            alertMsg = "alert('User or Password Is Wrong!');"
            Me.Page.ClientScript.RegisterClientScriptBlock(Me.Page.GetType(), "_falseAlert", alertMsg, True)
        End If
    End Sub
End Class
End Namespace
