<%@ Page AutoEventWireup="false" Inherits="WebMail.SmtpMailSend" %>
<html>
<body>
<form runat="server">
  <h3><asp:Label id="Label1" runat="server" Text="Send a plain mail" /></h3>
  <p><asp:Label id="Label2" runat="server" Text="From:" /> <asp:TextBox id="txtFrom" runat="server" /></p>
  <p><asp:Label id="Label3" runat="server" Text="To:" /> <asp:TextBox id="txtTo" runat="server" /></p>
  <p><asp:Label id="Label4" runat="server" Text="Subject:" /> <asp:TextBox id="txtSubject" runat="server" /></p>
  <p><asp:Label id="Label5" runat="server" Text="Body:" /><br /><asp:TextBox id="txtBody" runat="server" TextMode="MultiLine" Rows="6" Columns="50" /></p>
  <p><asp:Button id="btnSend" runat="server" Text="Send" /> <asp:Button id="btnClear" runat="server" Text="Clear" /></p>
</form>
</body>
</html>
