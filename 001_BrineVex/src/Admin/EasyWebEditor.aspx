<%@ Page Language="C#" AutoEventWireup="false" ValidateRequest="false" Inherits="BrineVex.Admin.EditFile" %>
<%@ Register TagPrefix="ewe" Namespace="EasyWebEditorControl" Assembly="EasyWebEditorControl" %>
<html><head><title>Edit file</title><script src="Admin.js"></script></head><body><form runat="server">
<ewe:EasyWebEdit id="EasyWebEdit1" runat="server" /><br>
<asp:Button id="btnSave" Text="Save" runat="server" /> <asp:Button id="btnCancel" Text="Cancel" runat="server" />
</form></body></html>
