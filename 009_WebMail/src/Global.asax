<%@ Application Inherits="WebMail.Global" %>
