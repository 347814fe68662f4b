<%@ Page Language="C#" AutoEventWireup="false" Inherits="BrineVex.Admin.Logout" %>
