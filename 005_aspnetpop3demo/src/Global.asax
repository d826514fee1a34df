<%@ Application Codebehind="Global.asax.vb" Inherits="aspnet_pop3demo.Global" %>
