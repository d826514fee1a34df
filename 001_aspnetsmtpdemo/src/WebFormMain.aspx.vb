' Sends one e-mail from a web form through a late-bound SMTP COM object. When the send button
' posts back, the click handler copies the server, license key, optional LOGIN credentials and
' message fields from the HTML controls onto the object. It then calls Send and writes a coloured
' status line directly into the response. On failure, the error helper turns the object's numeric
' code and server reply into HTML text. Page_Load runs before the click handler on each postback
' and turns off view state for the message fields.
Imports System.Web.UI

Public Class WebFormMain
	Inherits System.Web.UI.Page
		
#Region " Web Form Designer Generated Code "

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

	End Sub
	Protected WithEvents txtUserName As System.Web.UI.HtmlControls.HtmlInputText
	Protected WithEvents txtPassword As System.Web.UI.HtmlControls.HtmlInputText
	Protected WithEvents txtFrom As System.Web.UI.HtmlControls.HtmlInputText
	Protected WithEvents txtTo As System.Web.UI.HtmlControls.HtmlInputText
	Protected WithEvents txtSubject As System.Web.UI.HtmlControls.HtmlInputText
	Protected WithEvents txtBody As System.Web.UI.HtmlControls.HtmlTextArea
	Protected WithEvents chkHTMLBody As System.Web.UI.HtmlControls.HtmlInputCheckBox
	Protected WithEvents sbmtSend As System.Web.UI.HtmlControls.HtmlInputButton
	Protected WithEvents txtLicenseKey As System.Web.UI.HtmlControls.HtmlInputText
	Protected WithEvents txtMailServer As System.Web.UI.HtmlControls.HtmlInputText
	Protected WithEvents chkUseAuth As System.Web.UI.HtmlControls.HtmlInputCheckBox
	Private designerPlaceholderDeclaration as Object

	Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
		'CODEGEN: This method call is required by the Web Form Designer
		'Do not modify it using the code editor.
		InitializeComponent()
	End Sub

#End Region

	Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		'So that web form fields don't lose their values after the message is sent

		txtFrom.EnableViewState = False
		txtTo.EnableViewState = False
		txtSubject.EnableViewState = False
		txtBody.EnableViewState = False
		chkHTMLBody.EnableViewState = False
	End Sub

	''' <summary>
	''' The mailer is taken untyped, so every property read here is late-bound and resolved at run
	''' time.
	''' </summary>
	Private Function GetErrorMessage(ByVal oMailer) As Object
		' Determine the error message

		Dim sErrDesc As String
		
		' Known codes map to fixed text. For example, ErrCode 114 with an empty ServerResponse
		' returns "Wrong password or username, Error #114".
		Select Case oMailer.ErrCode
			Case 3		: sErrDesc = "No machine under this name"
			Case 4		: sErrDesc = "No such IP or SMTP service is not available"
			Case 5		: sErrDesc = "Timeout occurred"
			Case 6		: sErrDesc = "Connection aborted by the server"
			Case 8		: sErrDesc = "Unknown connection error"
			Case 111	: sErrDesc = "Authentication is not supported"
			Case 112	: sErrDesc = "Unsupported authentication method"
			Case 113	: sErrDesc = "Unknown authentication error"
			Case 114	: sErrDesc = "Wrong password or username"
			Case 115	: sErrDesc = "Local machine name not resolved"
			Case 116	: sErrDesc = "Unknown SMTP error"
			Case 121	: sErrDesc = "At least one sender and recipient must be specified"
			Case 122	: sErrDesc = "The sender specified is not allowed by this mail server"
			Case 123	: sErrDesc = "One or more recipients were rejected by the mail server"
			' Unlisted codes fall back to the object's own description, which is HTML-encoded
			' because the result is written raw into the page.
			Case else	: sErrDesc = Server.HtmlEncode(CStr(oMailer.ErrDesc))
		End Select
		' When the server replied, its text is encoded and appended after a line break so it shows
		' on its own line.
		If oMailer.ServerResponse <> "" Then
			GetErrorMessage = sErrDesc & ", Error #" & oMailer.ErrCode & "<br>Server responded: " _
				& Server.HtmlEncode(CStr(oMailer.ServerResponse))
		Else
			GetErrorMessage = sErrDesc & ", Error #" & oMailer.ErrCode
		End If

	End Function

	Private Sub sbmtSend_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles sbmtSend.ServerClick
		Dim oMailer

		' A new object is created on each click by ProgID, and CreateObject throws if that COM
		' class is not registered on the server.
		oMailer = CreateObject("MailBee.SMTP")

		' Set up the license key and some other properties
		oMailer.LicenseKey = txtLicenseKey.Value
		oMailer.ServerName = txtMailServer.Value

		' When the box is unchecked, no authentication properties are set on the object.
		If chkUseAuth.Checked Then
			' Use SMTP AUTH
			oMailer.AuthMethod = 2 '(2=LOGIN)
			oMailer.UserName = txtUserName.Value
			oMailer.Password = txtPassword.Value
		End If
		' Connect and send the message
		oMailer.Message.FromAddr = txtFrom.Value
		oMailer.Message.ToAddr = txtTo.Value
		oMailer.Message.Subject = txtSubject.Value
		oMailer.Message.BodyText = txtBody.Value
		' When the box is unchecked, BodyFormat is left untouched, so the body goes out in the
		' object's default format.
		if chkHTMLBody.Checked Then
			' Send HTML e-mail message
			oMailer.Message.BodyFormat = 1 '(1 = BodyFormat property value: HTML)
		End If

		' The result of Send picks the branch. Both branches write before the page renders, so the
		' status text appears ahead of the form's markup.
		If oMailer.Send Then
			' Message successfully sent, clear the web form
			Response.Write("<font color=blue>E-Mail sent successfully</font>")
			' Clearing happens after Load, so the emptied values are what the page renders.
			txtFrom.Value = ""
			txtTo.Value = ""
			txtSubject.Value = ""
			txtBody.Value = ""
			chkHTMLBody.Checked = False
		Else
			Response.Write("<font color=red>" & GetErrorMessage(oMailer) & "</font>")
		End If
		' This runs after either outcome, so any connection still open after the send attempt is
		' closed.
		If oMailer.Connected Then
			oMailer.Disconnect
		End If
	End Sub

End Class
