Namespace xmlAdmin
Partial Public Class Welcome
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Empty load handler, so this page runs no code of its own.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

End Class
End Namespace
