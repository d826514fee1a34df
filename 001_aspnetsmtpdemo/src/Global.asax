<%@ Application Codebehind="Global.asax.vb" Inherits="aspnet_smtpdemo.Global" %>
