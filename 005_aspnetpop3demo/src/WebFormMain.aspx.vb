' Connects to a POP3 mailbox with the server, user name, password and license key entered on the
' form, then shows the headers, body and attachment list of the highest-numbered message. The
' button handler calls a late-bound mail object in order: Connect, MessageCount,
' RetrieveSingleMessage, Disconnect. GetErrorMessage turns that same object's error state into
' text, and Page_Load stops the message labels from keeping old values across posts.
Imports System
Imports System.ComponentModel
Imports System.Drawing
Imports System.Web
Imports System.Web.SessionState
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Public Class WebFormMain
	Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

	'This call is required by the Web Form Designer.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

	End Sub

	''' <summary>
	''' The input controls supply the connection settings, and the generic controls are the output
	''' areas that the click handler fills.
	''' </summary>
	Protected WithEvents sbmtGetMail As System.Web.UI.HtmlControls.HtmlInputButton
	Protected WithEvents txtLicenseKey As System.Web.UI.HtmlControls.HtmlInputText
	Protected WithEvents txtMailServer As System.Web.UI.HtmlControls.HtmlInputText
	Protected WithEvents txtUserName As System.Web.UI.HtmlControls.HtmlInputText
	Protected WithEvents txtPassword As System.Web.UI.HtmlControls.HtmlInputText
	Protected WithEvents lblFrom As System.Web.UI.HtmlControls.HtmlGenericControl
	Protected WithEvents lblTo As System.Web.UI.HtmlControls.HtmlGenericControl
	Protected WithEvents lblSubject As System.Web.UI.HtmlControls.HtmlGenericControl
	Protected WithEvents lblStatus As System.Web.UI.HtmlControls.HtmlGenericControl
	Protected WithEvents lblDate As System.Web.UI.HtmlControls.HtmlGenericControl
	Protected WithEvents lblAttachs As System.Web.UI.HtmlControls.HtmlGenericControl
	Protected WithEvents lblBody As System.Web.UI.HtmlControls.HtmlGenericControl

	'NOTE: The following placeholder declaration is required by the Web Form Designer.
	'Do not delete or move it.
	Private designerPlaceholderDeclaration As System.Object

	Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
		'CODEGEN: This method call is required by the Web Form Designer
		'Do not modify it using the code editor.
		InitializeComponent()
	End Sub

#End Region

	Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		' Without this, a later post whose fetch fails would still show the previous message's
		' fields from view state. lblStatus is not in this list and is cleared in the handler
		' instead.
		lblFrom.EnableViewState = False
		lblTo.EnableViewState = False
		lblSubject.EnableViewState = False
		lblDate.EnableViewState = False
		lblAttachs.EnableViewState = False
		lblBody.EnableViewState = False
	End Sub

	''' <summary>
	''' The parameter is untyped, so every member access is late-bound. Call it right after a failed
	''' operation, so that ErrCode and ErrDesc describe that failure.
	''' </summary>
	Private Function GetErrorMessage(ByVal oMailer)
		Dim sError As String

		Select Case oMailer.ErrCode
			Case 3		'PE_5_UNKNOWN_HOST_ERROR
				sError = "No machine under this name"
			Case 4		'PE_5_PROTOCOL_ERROR
				sError = "No such IP or POP3 service is not available"
			Case 5		'PE_5_TIMEOUT_ERROR
				sError = "Timeout occurred"
			Case 6		'PE_5_CONNECTION_ABORTED
				sError = "Connection aborted by the server"
			Case 8		'PE_5_OTHER_ERROR
				sError = "Unknown connection error"
			Case 213	'PE_POP3_INVALID_LOGIN_DETAILS
				sError = "Wrong password or username"
			Case Else
				sError = oMailer.ErrDesc
		End Select

		' For example, code 213 with an empty server response gives "Wrong password or username,
		' Error #213"; otherwise the server's reply is added after a line break.
		If oMailer.ServerResponse <> "" Then _
			Return sError & ", Error #" & oMailer.ErrCode & "<br>Server responded: " & oMailer.ServerResponse _
		Else _
			Return sError & ", Error #" & oMailer.ErrCode

	End Function

	Private Sub sbmtGetMail_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles sbmtGetMail.ServerClick
		Dim oMailer
		Dim oMessage

		' The object is bound late by ProgID, so member names are checked only at run time.
		oMailer = CreateObject("MailBee.POP3")

		oMailer.LicenseKey = txtLicenseKey.Value
		oMailer.ServerName = txtMailServer.Value
		oMailer.UserName = txtUserName.Value
		oMailer.Password = txtPassword.Value

		lblStatus.InnerText = ""

		If oMailer.Connect() Then
			If oMailer.MessageCount > 0 Then
				' Message numbers start at 1, so MessageCount is the index of the last message in
				' the mailbox.
				oMessage = oMailer.RetrieveSingleMessage(oMailer.MessageCount)
				If Not oMailer.IsError Then
					lblFrom.InnerText = oMessage.FromAddr
					lblTo.InnerText = oMessage.ToAddr
					lblSubject.InnerText = oMessage.Subject
					lblDate.InnerText = oMessage.Date

					' Both branches HTML-encode the body, so markup is shown as text; the plain
					' branch wraps it in pre to keep its line breaks.
					If oMessage.BodyFormat = 1 Then		'mbBodyHtml
						lblBody.InnerHtml = HttpUtility.HtmlEncode(oMessage.BodyText)
					Else
						lblBody.InnerHtml = "<pre>" & HttpUtility.HtmlEncode(oMessage.BodyText) & "</pre>"
					End If

					lblAttachs.InnerText = ""

					If oMessage.Attachments.Count > 0 Then
						' The first attachment is written without a leading separator and the loop
						' appends the rest, e.g. "a.txt [10 bytes], b.png [200 bytes]".
						lblAttachs.InnerText = oMessage.Attachments(1).Filename & " [" & oMessage.Attachments(1).Size & " bytes]"
						Dim i As Integer
						For i = 2 To oMessage.Attachments.Count
							lblAttachs.InnerText = lblAttachs.InnerText & ", " & oMessage.Attachments(i).Filename & _
								" [" & oMessage.Attachments(i).Size & " bytes]"
						Next
					End If
				Else
					lblStatus.InnerHtml = "<br>" & GetErrorMessage(oMailer) & "<br><br>"
				End If
			Else
				lblStatus.InnerHtml = "<br>Mailbox is empty<br><br>"
			End If
			' This runs whether retrieval succeeded or failed, so the session is closed after
			' every successful Connect.
			oMailer.Disconnect()
		Else
			lblStatus.InnerHtml = "<br>" & GetErrorMessage(oMailer) & "<br><br>"
		End If

	End Sub

End Class
