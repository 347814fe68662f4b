<%@ Application Inherits="announcements.Global" %>
