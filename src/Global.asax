<%@ Application Inherits="AssignBeta.Global" %>
