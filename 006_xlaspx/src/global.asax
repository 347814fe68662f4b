<%@ Application Inherits="xl_aspx.Global" %>
