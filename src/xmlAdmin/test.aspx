<%@ Page Language="C#" AutoEventWireup="true" Inherits="BrareRa.xmlAdmin.test" %>
<!DOCTYPE html>
<html>
<head><title>Test</title></head>
<body>
    <form id="form1" runat="server">
        <asp:TextBox ID="TextBox1" runat="server" />
        <input type="submit" value="Send" />
    </form>
</body>
</html>
