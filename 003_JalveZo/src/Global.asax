<%@ Application Codebehind="Global.asax.vb" Inherits="JalveZo.Global" Language="vb" %>
