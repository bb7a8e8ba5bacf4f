<%@ Application Inherits="Project05.Global" %>
