<%@ Application Inherits="DateManager.Global" %>
