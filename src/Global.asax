<%@ Application Inherits="vbState.Global" %>
