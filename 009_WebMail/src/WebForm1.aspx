<%@ Page AutoEventWireup="false" Inherits="WebMail.WebForm1" %>
<html>
<body>
<form runat="server">
  <h3><asp:Label id="Label1" runat="server" Text="Web mail" /></h3>
  <p><asp:HyperLink id="hlnkSend" runat="server" NavigateUrl="SmtpMailSend.aspx" Text="Send a plain mail (SmtpMail.Send)" /></p>
  <p><asp:HyperLink id="hlnkMailMessage" runat="server" NavigateUrl="MailMessageDemo.aspx" Text="Send a MailMessage" /></p>
</form>
</body>
</html>
