Imports System.Web.UI

Namespace xmlAdmin
Partial Public Class test
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Runs on every request including postbacks, replacing any typed text.
        TextBox1.Text = TextStore.TestText
    End Sub

End Class
End Namespace
