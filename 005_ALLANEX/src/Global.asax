<%@ Application Inherits="ALLANEX.Global_asax" Language="C#" %>
