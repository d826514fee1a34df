' Connects to a POP3 server, downloads whole messages or only headers into oMsgs, then shows one
' message at a time. The Retrieve Mail handler runs the whole session on the UI thread and calls
' Application.DoEvents between steps, so the status label repaints and a close request can run.
' Closing sets blnAborted and aborts a busy mailer, and the retrieve handler checks that flag
' after each step and exits the application. lngCurMsg is a 1-based cursor into oMsgs, shared by
' the retrieve handler and the paging buttons.
Option Strict Off
Option Explicit On 

Imports MailBee

Public Class FormMain

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ' Application starting point
    <STAThread()> Public Shared Sub Main()
        Application.Run(New FormMain)
    End Sub


	Private oMsgs As Messages
	Private blnGotMail As Boolean
	''' <summary>
	''' 1-based index of the shown message. 0 means none is shown yet, so the first
	''' DisplayNextOrPrev(True) moves it to 1.
	''' </summary>
	Private lngCurMsg As Long
	''' <summary>
	''' Set only when the form is closing and never reset, so the retrieve handler exits the
	''' application at its next check.
	''' </summary>
	Private blnAborted As Boolean
	''' <summary>
	''' Created in FormMain_Load, and every handler below assumes that has already run.
	''' </summary>
	Private WithEvents oMailer As POP3
	
    ''' <summary>
    ''' Maps a few known ErrCode values to fixed text and otherwise uses the mailer's ErrDesc. The
    ''' server's last response is appended when there is one.
    ''' </summary>
    Public Sub DisplayError()
		Dim strErrDesc As String
		
		Select Case oMailer.ErrCode
			Case 3
				strErrDesc = "No machine under this name"
			Case 4
				strErrDesc = "No such IP or POP3 service is not available"
			Case 5
				strErrDesc = "Timeout occurred"
			Case 6
				strErrDesc = "Connection aborted by the server"
			Case 8
				strErrDesc = "Unknown connection error"
			Case 213
				strErrDesc = "Wrong password or username"
			Case Else
				strErrDesc = oMailer.ErrDesc
		End Select
		
		If oMailer.ServerResponse <> vbNullString Then
			MsgBox(strErrDesc & ", Error #" & oMailer.ErrCode & vbCrLf & "Server responded: " & oMailer.ServerResponse)
		Else
			MsgBox(strErrDesc & ", Error #" & oMailer.ErrCode)
		End If
	End Sub
	
	' Handle the "Retrieve Mail" button
	Private Sub buttonRetrieveMail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonRetrieveMail.Click
        oMailer.LicenseKey = textBoxLicenseKey.Text

        oMailer.EnableEvents = True

        ' An empty server box is filled with localhost, so the box shows the host actually used.
        If Len(textBoxPOP3Server.Text) = 0 Then
            textBoxPOP3Server.Text = "localhost"
        End If
        oMailer.ServerName = textBoxPOP3Server.Text
        oMailer.UserName = textBoxPOP3UserName.Text
        oMailer.Password = textBoxPOP3Password.Text

        lngCurMsg = 0
        blnGotMail = False

        buttonNextMessage.Enabled = False
        buttonPrevMessage.Enabled = False
        ' Disabling Retrieve Mail stops a second click from starting a new session while DoEvents
        ' pumps messages below.
        buttonRetrieveMail.Enabled = False

        labelStatus.Text = "Connecting..."
        labelTotalCnt.Text = "0"

        labelCurIdx.Text = "N/A"

        textBoxFrom.Text = ""
        textBoxTo.Text = ""
        textBoxSubject.Text = ""
        textBoxAttachments.Text = ""
        textBoxBody.Text = ""

        ' DoEvents may run FormMain_Closing, so each blnAborted check exits before the code
        ' touches a closing form.
        Application.DoEvents()
        If blnAborted Then
            Application.Exit()
            Exit Sub
        End If

        If oMailer.Connect Then
            labelTotalCnt.Text = CStr(oMailer.MessageCount)
            Application.DoEvents()
            If blnAborted Then
                Application.Exit()
                Exit Sub
            End If

            If Not checkBoxHeadersOnly.Checked Then
                oMsgs = oMailer.RetrieveMessages
            Else
                oMsgs = oMailer.RetrieveHeaders
            End If


            ' IsError after the retrieve call decides success. The session is disconnected either
            ' way.
            blnGotMail = Not oMailer.IsError

            If blnAborted Then
                Application.Exit()
                Exit Sub
            End If
            If blnGotMail = False Then
                DisplayError()
            End If

            labelStatus.Text = "Disconnecting..."
            Application.DoEvents()
            If blnAborted Then
                Application.Exit()
                Exit Sub
            End If
            oMailer.Disconnect()
            If blnAborted Then
                Application.Exit()
                Exit Sub
            End If
        Else
            If blnAborted Then
                Application.Exit()
                Exit Sub
            End If
            DisplayError()
        End If

        ' True only when both Connect and the retrieve call succeeded. Showing the first message
        ' moves lngCurMsg from 0 to 1.
        If blnGotMail Then
            labelStatus.Text = "Successful"
            DisplayNextOrPrev(True)
        Else
            labelStatus.Text = "Failed"
        End If
        buttonRetrieveMail.Enabled = True
	End Sub
	
	''' <summary>
	''' Moves the cursor one step and shows that message, and a step past either end does nothing.
	''' With 3 messages at index 3, next exits and prev goes to 2. With 0 messages, the first call
	''' exits at once because 0 &gt;= 0.
	''' </summary>
	Public Sub DisplayNextOrPrev(ByVal blnNext As Boolean)
		Dim oAttachment As Attachment
		Dim oMsg As Message
		
		If (blnNext And lngCurMsg >= oMsgs.Count) Then
			Exit Sub
		ElseIf (Not blnNext And lngCurMsg <= 1) Then 
			Exit Sub
		End If
		
		If blnNext Then
			lngCurMsg = lngCurMsg + 1
		Else
			lngCurMsg = lngCurMsg - 1
		End If
		
		Dim fNext As Boolean = True
		Dim fPrev As Boolean = True
		
		' A button is enabled only when a further step exists, so with one message both are
		' disabled.
		If lngCurMsg = 1 Then
			fPrev = False
		End If
		If lngCurMsg = oMsgs.Count Then
			fNext = False
		End If
		buttonNextMessage.Enabled = fNext
		buttonPrevMessage.Enabled = fPrev
		
		labelCurIdx.Text = CStr(lngCurMsg)
		
		oMsg = oMsgs.Item(lngCurMsg)
		textBoxFrom.Text = oMsg.FromAddr
		textBoxTo.Text = oMsg.ToAddr
		textBoxSubject.Text = oMsg.Subject
		' When BodyFormat is 1, AltBodyText is shown instead of BodyText.
		If oMsg.BodyFormat = 1 Then
			textBoxBody.Text = oMsg.AltBodyText
		Else
			textBoxBody.Text = oMsg.BodyText
		End If
		textBoxAttachments.Text = ""
		
		' Filenames are joined with ", ", and the box stays empty when there are no attachments.
		For	Each oAttachment In oMsg.Attachments
			If Len(textBoxAttachments.Text) = 0 Then
				textBoxAttachments.Text = oAttachment.Filename
			Else
				textBoxAttachments.Text = textBoxAttachments.Text & ", " & oAttachment.Filename
			End If
		Next oAttachment
	End Sub
	
	Private Sub buttonNextMessage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonNextMessage.Click
		DisplayNextOrPrev(True)
	End Sub
	
	Private Sub buttonPrevMessage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonPrevMessage.Click
		DisplayNextOrPrev(False)
	End Sub
	
	Private Sub FormMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        oMailer = CreateObject("MailBee.POP3")
		blnGotMail = False
		blnAborted = False
	End Sub
	
	''' <summary>
	''' This may run inside a DoEvents call from the retrieve handler. The flag tells that handler
	''' to stop, and Abort interrupts the mailer while it reports Busy.
	''' </summary>
	Private Sub FormMain_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
		blnAborted = True
		If oMailer.Busy Then
			oMailer.Abort()
		End If
	End Sub
	
	Private Sub oMailer_OnReceiveStart(ByVal Index As Integer, ByRef Proceed As Boolean) Handles oMailer.OnReceiveStart
		' Example: "Downloading mail #2 of 5...". Proceed is left unchanged, so the download
		' continues.
		labelStatus.Text = "Downloading mail #" & Index & " of " & oMailer.MessageCount & "..."
	End Sub
End Class
