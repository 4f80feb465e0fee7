<%@ Page Language="C#" MasterPageFile="~/xmlAdmin/MasterPage.master" AutoEventWireup="true" Inherits="BrareRa.xmlAdmin.Welcome" Title="Welcome" %>
<asp:Content ID="Content1" ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
    <h2>Welcome</h2>
    <p>Choose a task from the menu.</p>
</asp:Content>
