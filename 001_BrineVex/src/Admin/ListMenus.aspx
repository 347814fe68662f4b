<%@ Page Language="C#" AutoEventWireup="false" Inherits="BrineVex.Admin.ListMenus" %>
<html><head><title>Menu items</title><script src="Admin.js"></script></head><body><form runat="server">
<asp:DataGrid id="dgMenu" AutoGenerateColumns="False" runat="server"><Columns>
<asp:TemplateColumn HeaderText="Title"><ItemTemplate><asp:HyperLink id="hlTitle" runat="server" /></ItemTemplate></asp:TemplateColumn>
<asp:BoundColumn DataField="URL" HeaderText="URL" />
<asp:BoundColumn DataField="DisplaySequence" HeaderText="Sequence" />
<asp:TemplateColumn><ItemTemplate><asp:LinkButton id="lnkDelete" Text="Delete" CommandName="Delete" CommandArgument='<%# DataBinder.Eval(Container.DataItem, "ID") %>' runat="server" /></ItemTemplate></asp:TemplateColumn>
</Columns></asp:DataGrid>
<a href="AddMenu.aspx">Add</a>
</form></body></html>
