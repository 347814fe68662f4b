<%@ Page Language="C#" AutoEventWireup="false" Inherits="BrineVex.Admin.ListImages" %>
<html><head><title>Images</title></head><body></body></html>
