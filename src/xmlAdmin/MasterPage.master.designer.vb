Option Strict Off
Option Explicit On

Namespace xmlAdmin
Partial Public Class MasterPage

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
    '''ImgTop 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected ImgTop As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''trUser 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected trUser As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''tr3 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected tr3 As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''tr4 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected tr4 As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''tr6 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected tr6 As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''tr7 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected tr7 As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''tr1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected tr1 As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''tr5 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected tr5 As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''ContentPlaceHolder1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected ContentPlaceHolder1 As Global.System.Web.UI.WebControls.ContentPlaceHolder

    '''<summary>
    '''Image1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected Image1 As Global.System.Web.UI.WebControls.Image
End Class
End Namespace
