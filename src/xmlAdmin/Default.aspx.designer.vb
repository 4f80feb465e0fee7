Option Strict Off
Option Explicit On

Namespace xmlAdmin
Partial Public Class [Default]

    '''<summary>
    '''Head1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected Head1 As Global.System.Web.UI.HtmlControls.HtmlHead

    '''<summary>
    '''form1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''Image1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected Image1 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''txtUserName 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected txtUserName As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''txtPsw 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected txtPsw As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''btnLog 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected btnLog As Global.System.Web.UI.WebControls.Button
End Class
End Namespace
