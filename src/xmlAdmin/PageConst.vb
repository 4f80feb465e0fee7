Namespace xmlAdmin
Public Class PageConst
    '登录时写入 Session 的键
    Public Const KEY_ADMIN_LOGIN_ID As String = "user"
    Public Const PAGE_ADMIN_LOGIN As String = "Default.aspx"
    ''' <summary>
    ''' The tests read this file as xmlAdmin/xml/user.xml.
    ''' </summary>
    Public Const PAGE_ADMIN_PATH As String = "xml/user.xml"
    ''' <summary>
    ''' The tests see this element written with username and psw attributes.
    ''' </summary>
    Public Const PAGE_ADMIN_USER As String = "admins/user"
    Public Const PAGE_ADMIN_USER_NAME As String = "username"
    Public Const PAGE_ADMIN_USER_PSW As String = "psw"
End Class
End Namespace
