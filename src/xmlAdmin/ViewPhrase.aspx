<%@ Page Language="C#" MasterPageFile="~/xmlAdmin/MasterPage.master" AutoEventWireup="true" Inherits="BrareRa.xmlAdmin.ViewPhrase" ValidateRequest="false" Title="View Phrase" %>
<asp:Content ID="Content1" ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
    <p>Search: <asp:TextBox ID="txtPhrase" runat="server" />
        <asp:DropDownList ID="lstPhrase" runat="server">
            <asp:ListItem>oldphrase</asp:ListItem>
            <asp:ListItem>newphrase</asp:ListItem>
            <asp:ListItem>url</asp:ListItem>
        </asp:DropDownList>
        <asp:Button ID="btnSearch" runat="server" Text="Search" OnClick="btnSearch_Click" /></p>
    <asp:GridView ID="gvPhrase" runat="server" AutoGenerateColumns="false" DataKeyNames="id" AllowPaging="true"
        OnRowEditing="gvPhrase_RowEditing" OnRowDataBound="gvPhrase_RowDataBound" OnRowUpdating="gvPhrase_RowUpdating"
        OnRowDeleting="gvPhrase_RowDeleting" OnRowCancelingEdit="gvPhrase_RowCancelingEdit">
        <PagerSettings Visible="false" />
        <Columns>
            <asp:TemplateField HeaderText="No." />
            <asp:TemplateField HeaderText="Old phrase">
                <ItemTemplate><asp:Label ID="edit1" runat="server" Text='<%# Eval("oldphrase") %>' /></ItemTemplate>
                <EditItemTemplate><asp:TextBox ID="Edit1" runat="server" Text='<%# Eval("oldphrase") %>' /></EditItemTemplate>
            </asp:TemplateField>
            <asp:TemplateField HeaderText="New phrase">
                <ItemTemplate><asp:Label ID="edit2" runat="server" Text='<%# Eval("newphrase") %>' /></ItemTemplate>
                <EditItemTemplate><asp:TextBox ID="Edit2" runat="server" Text='<%# Eval("newphrase") %>' /></EditItemTemplate>
            </asp:TemplateField>
            <asp:TemplateField HeaderText="HTML">
                <ItemTemplate><asp:CheckBox ID="Is_Sure" runat="server" /></ItemTemplate>
                <EditItemTemplate><asp:CheckBox ID="editIs_Sure" runat="server" /></EditItemTemplate>
            </asp:TemplateField>
            <asp:TemplateField HeaderText="Url">
                <ItemTemplate><%# Eval("url") %></ItemTemplate>
                <EditItemTemplate><asp:TextBox ID="edit4" runat="server" Text='<%# Eval("url") %>' /></EditItemTemplate>
            </asp:TemplateField>
            <asp:TemplateField HeaderText="Language">
                <ItemTemplate><asp:Label ID="Label3" runat="server" Text='<%# Eval("language") %>' Visible="false" /><asp:Label ID="Label4" runat="server" /></ItemTemplate>
                <EditItemTemplate><asp:DropDownList ID="editLanague" runat="server" /></EditItemTemplate>
            </asp:TemplateField>
            <asp:BoundField DataField="is_sure" HeaderText="is_sure" ReadOnly="true" />
            <asp:CommandField ShowEditButton="true" ShowDeleteButton="true" />
        </Columns>
    </asp:GridView>
    <table id="TABLE4" runat="server">
        <tr><td>
            <asp:Label ID="lbl1" runat="server" Text="Page:" />
            <asp:LinkButton ID="LBtfir" runat="server" CommandArgument="First" OnClick="PagerButtonClick" Text="First" />
            <asp:LinkButton ID="LBtpre" runat="server" CommandArgument="Prev" OnClick="PagerButtonClick" Text="Prev" />
            <asp:LinkButton ID="LBtnex" runat="server" CommandArgument="Next" OnClick="PagerButtonClick" Text="Next" />
            <asp:LinkButton ID="LBtlast" runat="server" CommandArgument="Last" OnClick="PagerButtonClick" Text="Last" />
            <asp:Label ID="lbl2" runat="server" Text="Go to page:" />
            <asp:TextBox ID="txtPageNumber" runat="server" Columns="4" />
            <asp:Button ID="go" runat="server" Text="Go" OnClick="go_Click" />
        </td></tr>
    </table>
</asp:Content>
