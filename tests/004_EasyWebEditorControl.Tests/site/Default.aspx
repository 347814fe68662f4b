<%@ Page Language="C#" ValidateRequest="false" %>
<%@ Register TagPrefix="ewe" Namespace="EasyWebEditorControl" Assembly="EasyWebEditorControl" %>
<script runat="server">
void Page_Load(object s, EventArgs e) { if (!IsPostBack) E1.HTMLValue = "<b>hello</b>"; else Out.Text = "[" + Server.HtmlEncode(E1.HTMLValue) + "]"; }
</script>
<html><body><form runat="server">
<ewe:EasyWebEdit id="E1" runat="server" /><asp:Button id="B" runat="server" Text="Go" /><asp:Label id="Out" runat="server" />
</form></body></html>
