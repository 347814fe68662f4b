<%@ Page Language="C#" AutoEventWireup="false" Inherits="BrineVex.Admin.AdminMenu" %>
<html><head><title>Menu</title></head><body>
<a href="ListMenus.aspx">Menu items</a> | <a href="AddMenu.aspx">Add menu item</a> |
<a href="WebFileManager.aspx">Files</a> | <a href="ListImages.aspx">Images</a> | <a href="Logout.aspx">Logout</a>
</body></html>
