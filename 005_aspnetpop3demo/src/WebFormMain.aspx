<%@ Page Language="C#" AutoEventWireup="false" Codebehind="WebFormMain.aspx.vb" Inherits="aspnet_pop3demo.WebFormMain" %>
<html>
<head><title>POP3 demo</title></head>
<body>
<form id="Form1" method="post" runat="server">
<table>
<tr><td>Mail server:</td><td><input id="txtMailServer" type="text" runat="server"></td></tr>
<tr><td>License key:</td><td><input id="txtLicenseKey" type="text" runat="server"></td></tr>
<tr><td>User name:</td><td><input id="txtUserName" type="text" runat="server"></td></tr>
<tr><td>Password:</td><td><input id="txtPassword" type="password" runat="server"></td></tr>
<tr><td></td><td><input id="sbmtGetMail" type="submit" value="Get mail" runat="server"></td></tr>
</table>
<span id="lblStatus" style="color:red" runat="server"></span>
<table>
<tr><td>From:</td><td><span id="lblFrom" runat="server"></span></td></tr>
<tr><td>To:</td><td><span id="lblTo" runat="server"></span></td></tr>
<tr><td>Subject:</td><td><span id="lblSubject" runat="server"></span></td></tr>
<tr><td>Date:</td><td><span id="lblDate" runat="server"></span></td></tr>
<tr><td>Attachments:</td><td><span id="lblAttachs" runat="server"></span></td></tr>
</table>
<div id="lblBody" runat="server"></div>
</form>
</body>
</html>
