<%@ Page Language="C#" Inherits="BrineVex.BaseForm.BaseFormPrivate" %>
<%@ Register TagPrefix="cp" TagName="FileManager" Src="~/Cpanel/FileManager.ascx" %>
<html><head><title>Files</title><script src="Admin.js"></script></head><body><form enctype="multipart/form-data" runat="server">
<cp:FileManager id="FileManager1" runat="server" />
</form></body></html>
