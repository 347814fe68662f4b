<%@ Page Language="C#" AutoEventWireup="false" Inherits="BrineVex.Admin.Logon" %>
<html><head><title>Logon</title></head><body><form runat="server">
Login <asp:TextBox id="txtLogin" runat="server" /><br>
Password <asp:TextBox id="txtPassword" TextMode="Password" runat="server" /><br>
<asp:Button id="btnSubmit" Text="Logon" runat="server" />
</form></body></html>
