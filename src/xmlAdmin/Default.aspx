<%@ Page Language="C#" AutoEventWireup="true" Inherits="BrareRa.xmlAdmin.Default" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server"><title>BrareRa Admin Login</title></head>
<body>
    <form id="form1" runat="server">
        <asp:Image ID="Image1" runat="server" AlternateText="BrareRa" />
        <table>
            <tr><td>User name:</td><td><asp:TextBox ID="txtUserName" runat="server" /></td></tr>
            <tr><td>Password:</td><td><asp:TextBox ID="txtPsw" runat="server" TextMode="Password" /></td></tr>
            <tr><td></td><td><asp:Button ID="btnLog" runat="server" Text="Login" OnClick="btnLog_Click" /></td></tr>
        </table>
    </form>
</body>
</html>
