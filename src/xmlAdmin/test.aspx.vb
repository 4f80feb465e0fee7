Imports System.Web.UI

Namespace xmlAdmin
Partial Public Class test
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Fill the box only on first load so postbacks keep whatever text the user submitted.
        If Not IsPostBack Then
            TextBox1.Text = TextStore.TestText
        End If
    End Sub

End Class
End Namespace
