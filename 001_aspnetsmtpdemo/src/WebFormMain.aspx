<%@ Page Language="C#" AutoEventWireup="false" Codebehind="WebFormMain.aspx.vb" Inherits="aspnet_smtpdemo.WebFormMain" %>
<html>
<head><title>SMTP demo</title></head>
<body>
<form id="Form1" method="post" runat="server">
<table>
<tr><td>Mail server:</td><td><input id="txtMailServer" type="text" runat="server"></td></tr>
<tr><td>License key:</td><td><input id="txtLicenseKey" type="text" runat="server"></td></tr>
<tr><td></td><td><input id="chkUseAuth" type="checkbox" runat="server"> Use SMTP authentication</td></tr>
<tr><td>User name:</td><td><input id="txtUserName" type="text" runat="server"></td></tr>
<tr><td>Password:</td><td><input id="txtPassword" type="password" runat="server"></td></tr>
<tr><td>From:</td><td><input id="txtFrom" type="text" runat="server"></td></tr>
<tr><td>To:</td><td><input id="txtTo" type="text" runat="server"></td></tr>
<tr><td>Subject:</td><td><input id="txtSubject" type="text" runat="server"></td></tr>
<tr><td>Body:</td><td><textarea id="txtBody" rows="8" cols="50" runat="server"></textarea></td></tr>
<tr><td></td><td><input id="chkHTMLBody" type="checkbox" runat="server"> HTML body</td></tr>
<tr><td></td><td><input id="sbmtSend" type="submit" value="Send" runat="server"></td></tr>
</table>
</form>
</body>
</html>
