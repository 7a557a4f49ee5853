<%@ Application Inherits="coves.Global" Language="vb" %>
