<%@ Page Language="C#" AutoEventWireup="false" Inherits="BrineVex.Admin._Default" %>
<html><head><title>Administration</title></head><body>
<a href="AdminMenu.aspx">Administration menu</a>
</body></html>
