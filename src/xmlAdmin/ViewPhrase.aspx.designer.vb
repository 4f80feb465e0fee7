Option Strict Off
Option Explicit On

Namespace xmlAdmin
Partial Public Class ViewPhrase

    '''<summary>
    '''txtPhrase 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected txtPhrase As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''lstPhrase 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected lstPhrase As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''btnSearch 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected btnSearch As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''gvPhrase 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected gvPhrase As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''TABLE4 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected TABLE4 As Global.System.Web.UI.HtmlControls.HtmlTable

    '''<summary>
    '''lbl1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected lbl1 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LBtfir 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected LBtfir As Global.System.Web.UI.WebControls.LinkButton

    '''<summary>
    '''LBtpre 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected LBtpre As Global.System.Web.UI.WebControls.LinkButton

    '''<summary>
    '''LBtnex 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected LBtnex As Global.System.Web.UI.WebControls.LinkButton

    '''<summary>
    '''LBtlast 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected LBtlast As Global.System.Web.UI.WebControls.LinkButton

    '''<summary>
    '''lbl2 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected lbl2 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtPageNumber 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected txtPageNumber As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''go 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected go As Global.System.Web.UI.WebControls.Button
End Class
End Namespace
