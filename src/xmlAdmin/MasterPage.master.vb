Namespace xmlAdmin
Partial Public Class MasterPage
    Inherits System.Web.UI.MasterPage

    ''' <summary>
    ''' Empty load handler, so the master page adds no code of its own.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

End Class
End Namespace
