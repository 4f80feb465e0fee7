Option Strict Off
Option Explicit On

Namespace xmlAdmin
Partial Public Class AddPhrase

    '''<summary>
    '''labInfo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected labInfo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtOldPhrase 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected txtOldPhrase As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''RequiredFieldValidatorOldPhrase 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected RequiredFieldValidatorOldPhrase As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''txtNewPhrase 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected txtNewPhrase As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''RequiredFieldValidatortxtNewPhrase 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected RequiredFieldValidatortxtNewPhrase As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''chkHtml 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected chkHtml As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''txtUrl 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected txtUrl As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''lstLanguage 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected lstLanguage As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''RequiredFieldValidatorlstLanguage 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected RequiredFieldValidatorlstLanguage As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''ltlLanguage 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected ltlLanguage As Global.System.Web.UI.WebControls.Literal

    '''<summary>
    '''btnAdd 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected btnAdd As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''btnCanle1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected btnCanle1 As Global.System.Web.UI.WebControls.Button
End Class
End Namespace
