<%@ Page Language="C#" MasterPageFile="~/xmlAdmin/MasterPage.master" AutoEventWireup="true" Inherits="BrareRa.xmlAdmin.AddPhrase" ValidateRequest="false" Title="Add Phrase" %>
<asp:Content ID="Content1" ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
    <asp:Label ID="labInfo" runat="server" Text="The phrase is added." />
    <table>
        <tr><td>Old phrase:</td><td><asp:TextBox ID="txtOldPhrase" runat="server" TextMode="MultiLine" />
            <asp:RequiredFieldValidator ID="RequiredFieldValidatorOldPhrase" runat="server" ControlToValidate="txtOldPhrase" ErrorMessage="Enter the old phrase." /></td></tr>
        <tr><td>New phrase:</td><td><asp:TextBox ID="txtNewPhrase" runat="server" TextMode="MultiLine" />
            <asp:RequiredFieldValidator ID="RequiredFieldValidatortxtNewPhrase" runat="server" ControlToValidate="txtNewPhrase" ErrorMessage="Enter the new phrase." /></td></tr>
        <tr><td>HTML:</td><td><asp:CheckBox ID="chkHtml" runat="server" /></td></tr>
        <tr><td>Url:</td><td><asp:TextBox ID="txtUrl" runat="server" /></td></tr>
        <tr><td>Language:</td><td><asp:DropDownList ID="lstLanguage" runat="server" />
            <asp:RequiredFieldValidator ID="RequiredFieldValidatorlstLanguage" runat="server" ControlToValidate="lstLanguage" ErrorMessage="Choose a language." />
            <asp:Literal ID="ltlLanguage" runat="server" Visible="false" /></td></tr>
        <tr><td></td><td><asp:Button ID="btnAdd" runat="server" Text="Add" OnClick="btnAdd_Click" />
            <asp:Button ID="btnCanle1" runat="server" Text="Cancel" CausesValidation="false" OnClick="btnCanle1_Click" /></td></tr>
    </table>
</asp:Content>
