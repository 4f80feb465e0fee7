Namespace xmlAdmin
Public Class TextStore
    ''' <summary>
    ''' xmlAdmin/test.aspx shows this as the value of a text box.
    ''' </summary>
    Public Shared TestText As String = "BrareRa test text"
End Class
End Namespace
