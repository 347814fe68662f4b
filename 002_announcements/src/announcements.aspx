<%@ Page Language="C#" AutoEventWireup="false" Inherits="announcements.announcements" %>
<html>
<head><title>Announcements</title></head>
<body>
<form runat="server">
  <p>Name: <asp:TextBox id="txtName" runat="server" />
  <asp:RequiredFieldValidator id="validNameRequired" runat="server" ControlToValidate="txtName" ErrorMessage="Please enter your name." /></p>
  <p>Message:<br /><asp:TextBox id="txtMessage" runat="server" TextMode="MultiLine" Rows="4" Columns="40" />
  <asp:RequiredFieldValidator id="validMessageRequired" runat="server" ControlToValidate="txtMessage" ErrorMessage="Please enter a message." /></p>
  <p><asp:Button id="btnSignAnnouncements" runat="server" Text="Sign" /></p>
  <asp:Repeater id="AnnouncementsEntryRepeater" runat="server">
    <ItemTemplate><p><b><%# Server.HtmlEncode(((string[])Container.DataItem)[0]) %></b>: <%# Server.HtmlEncode(((string[])Container.DataItem)[1]) %></p></ItemTemplate>
  </asp:Repeater>
  <p><a href="announcements_clear.aspx">Clear the announcements</a></p>
</form>
</body>
</html>
