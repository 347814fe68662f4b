<%@ Page AutoEventWireup="false" Inherits="WebMail.MailMessageDemo" %>
<html>
<body>
<form runat="server">
  <h3><asp:Label id="Label1" runat="server" Text="Send a MailMessage" /></h3>
  <p><asp:Label id="Label2" runat="server" Text="From:" /> <asp:TextBox id="txtFrom" runat="server" /></p>
  <p><asp:Label id="Label3" runat="server" Text="To:" /> <asp:TextBox id="txtTo" runat="server" /></p>
  <p><asp:Label id="Label6" runat="server" Text="Cc:" /> <asp:TextBox id="txtCC" runat="server" /></p>
  <p><asp:Label id="Label7" runat="server" Text="Bcc:" /> <asp:TextBox id="txtBCC" runat="server" /></p>
  <p><asp:Label id="Label4" runat="server" Text="Subject:" /> <asp:TextBox id="txtSubject" runat="server" /></p>
  <p><asp:Label id="Label5" runat="server" Text="Body:" /><br /><asp:TextBox id="txtBody" runat="server" TextMode="MultiLine" Rows="6" Columns="50" /></p>
  <p><asp:Label id="Label9" runat="server" Text="Attachments (files of the site's Attachments folder):" /><br />
  <asp:ListBox id="lstAttachments" runat="server" Rows="4" /><br />
  <asp:TextBox id="txtAttachment" runat="server" /> <asp:Button id="btnAdd" runat="server" Text="Add" /> <asp:Button id="btnRemove" runat="server" Text="Remove" /></p>
  <p><asp:Label id="Label10" runat="server" Text="Format:" /> <asp:DropDownList id="ddlFormat" runat="server" />
  <asp:Label id="Label8" runat="server" Text="Priority:" /> <asp:DropDownList id="ddlPriority" runat="server" /></p>
  <p><asp:Button id="btnSend" runat="server" Text="Send" /> <asp:Button id="btnClear" runat="server" Text="Clear" /></p>
</form>
</body>
</html>
