<%@ Page Language="C#" AutoEventWireup="false" Inherits="announcements.announcements_clear" %>
<html>
<head><title>Clear announcements</title></head>
<body>
<form runat="server">
  <p><asp:Button id="btnClearAnnouncements" runat="server" Text="Clear announcements" /></p>
  <p><asp:Label id="lblAnnouncementsCleared" runat="server" Visible="false" Text="The announcements have been cleared." /></p>
  <p><a href="announcements.aspx">Back to the announcements</a></p>
</form>
</body>
</html>
