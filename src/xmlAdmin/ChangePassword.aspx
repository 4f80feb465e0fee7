<%@ Page Language="C#" MasterPageFile="~/xmlAdmin/MasterPage.master" AutoEventWireup="true" Inherits="BrareRa.xmlAdmin.ChangePassword" Title="Change Password" %>
<asp:Content ID="Content1" ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
    <asp:Label ID="labInfo" runat="server" Text="The user name and password are changed." Visible="false" />
    <table>
        <tr><td>User name:</td><td><asp:TextBox ID="txtUserName" runat="server" />
            <asp:RequiredFieldValidator ID="RequiredFieldValidatorUserName" runat="server" ControlToValidate="txtUserName" ErrorMessage="Enter a user name." /></td></tr>
        <tr><td>Password:</td><td><asp:TextBox ID="txtPsw" runat="server" TextMode="Password" />
            <asp:RequiredFieldValidator ID="RequiredFieldValidatortxtPsw" runat="server" ControlToValidate="txtPsw" ErrorMessage="Enter a password." /></td></tr>
        <tr><td>Confirm:</td><td><asp:TextBox ID="txtConfrim" runat="server" TextMode="Password" />
            <asp:RequiredFieldValidator ID="RequiredFieldValidatortxtConfrim" runat="server" ControlToValidate="txtConfrim" ErrorMessage="Confirm the password." />
            <asp:CompareValidator ID="CompareValidator1" runat="server" ControlToValidate="txtConfrim" ControlToCompare="txtPsw" ErrorMessage="The passwords differ." /></td></tr>
        <tr><td></td><td><asp:Button ID="btnEdit" runat="server" Text="Save" OnClick="btnEdit_Click" />
            <asp:Button ID="btnCanle1" runat="server" Text="Cancel" CausesValidation="false" OnClick="btnCanle1_Click" /></td></tr>
    </table>
</asp:Content>
