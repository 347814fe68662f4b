<%@ Page Language="C#" AutoEventWireup="false" Inherits="BrineVex.Admin.EditMenu1" %>
<html><head><title>Edit menu item</title><script src="Admin.js"></script></head><body><form runat="server">
Title <asp:TextBox id="txtTitle" runat="server" /><br>
URL <asp:TextBox id="txtURL" runat="server" /> or file <asp:TextBox id="txtFileName" runat="server" /><br>
Sequence <asp:TextBox id="txtSequence" runat="server" /><br>
<asp:Button id="btnModify" Text="Save" runat="server" /> <asp:Button id="btnCancel" Text="Cancel" runat="server" />
</form></body></html>
