<%@ Page Language="C#" AutoEventWireup="true" Inherits="BrareRa._Default" %>
<!DOCTYPE html>
<html>
<head><title>BrareRa</title></head>
<body>
    <form id="form1" runat="server">
        <h1>BrareRa</h1>
        <p>Phrase replacements.</p>
        <a href="xmlAdmin/Default.aspx">Admin login</a>
    </form>
</body>
</html>
