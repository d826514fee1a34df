' Sends one e-mail through a late-bound MailBee SMTP COM object, which the form creates when it
' loads and keeps in one shared field. The attachment buttons change the component's message and
' the visible list together. The send handler copies every field onto the component, sends, and
' reports success or calls DisplayError, then disconnects if still connected. Every handler
' assumes that the load handler has already created the object.
Public Class FormMain

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Declared as Object, so every member call is resolved at run time. It stays Nothing until
    ''' FormMain_Load runs.
    ''' </summary>
    Private oMailer As Object

    <STAThread()> Public Shared Sub Main()
        Application.Run(New FormMain)
    End Sub

    ''' <summary>
    ''' Turns ErrCode into a readable message, falling back to the component's own ErrDesc for codes
    ''' not listed. For example, code 114 with a server reply gives "Wrong password or username,
    ''' Error #114" and then the reply on a new line.
    ''' </summary>
    Public Sub DisplayError()

        Dim msgError As String
        Select Case oMailer.ErrCode

            Case 3
                msgError = "No machine under this name"

            Case 4
                msgError = "No such IP or SMTP service is not available"

            Case 5
                msgError = "Timeout occurred"

            Case 6
                msgError = "Connection aborted by the server"

            Case 8
                msgError = "Unknown connection error"

            Case 111
                msgError = "Authentication is not supported"

            Case 112
                msgError = "Unsupported authentication method"

            Case 113
                msgError = "Unknown authentication error"

            Case 114
                msgError = "Wrong password or username"

            Case 115
                msgError = "Local machine name not resolved"

            Case 116
                msgError = "Unknown SMTP error"

            Case 121
                msgError = "At least one sender and recipient must be specified"

            Case 122
                msgError = "The sender specified is not allowed by this mail server"

            Case 123
                msgError = "One or more recipients were rejected by the mail server"

            Case Else
                msgError = oMailer.ErrDesc

        End Select

        ' Display error message
        If oMailer.ServerResponse <> "" Then
            ' The server reply is appended only when it is non-empty.
            MsgBox(msgError & ", Error #" & oMailer.ErrCode & vbCrLf & "Server responded: " & oMailer.ServerResponse)
        Else
            MsgBox(msgError & ", Error #" & oMailer.ErrCode)
        End If

    End Sub

    ''' <summary>
    ''' The designer starts both login boxes disabled, which matches the unchecked state.
    ''' </summary>
    Private Sub checkBoxUseAuth_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles checkBoxUseAuth.CheckedChanged

        If checkBoxUseAuth.Checked Then
            Me.textBoxSMTPUserName.Enabled = True
            Me.textBoxSMTPPassword.Enabled = True
        Else
            Me.textBoxSMTPUserName.Enabled = False
            Me.textBoxSMTPPassword.Enabled = False
        End If

    End Sub

    Private Sub buttonAddAttach_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonAddAttach.Click

        Dim oOpenFileDialog As New OpenFileDialog

        If oOpenFileDialog.ShowDialog() = DialogResult.OK Then
            ' The file goes onto the component's message first, and the list only mirrors it.
            ' Attachments stay across sends until Remove All is clicked.
            oMailer.Message.AddAttachment(oOpenFileDialog.FileName)
            listBoxAttachs.Items.Add(oOpenFileDialog.FileName)
        End If

    End Sub

    Private Sub buttonClearAttachmentsList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonClearAttachmentsList.Click

        ' Clears both together so the list keeps matching the message.
        oMailer.Message.Attachments.RemoveAll()
        listBoxAttachs.Items.Clear()

    End Sub

    ''' <summary>
    ''' Re-copies every field on each click, so edits made between sends take effect.
    ''' </summary>
    Private Sub buttonSendMail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonSendMail.Click

        ' Set license key
        oMailer.LicenseKey = textBoxKey.Text

        ' Set server name
        oMailer.ServerName = textBoxSMTPServer.Text

        ' Set authentication options
        If Me.checkBoxUseAuth.Checked Then
            oMailer.AuthMethod = 2
            oMailer.UserName = textBoxSMTPUserName.Text
            oMailer.Password = textBoxSMTPPassword.Text
        Else
            ' Turning authentication off leaves the earlier user name and password set on the
            ' component.
            oMailer.AuthMethod = 0
        End If

        ' Set sender and recipient
        oMailer.Message.FromAddr = textBoxFrom.Text
        oMailer.Message.ToAddr = textBoxTo.Text

        ' Set subject and message body
        oMailer.Message.Subject = textBoxSubject.Text
        oMailer.Message.BodyText = textBoxBody.Text
        If Me.checkBoxHTML.Checked Then
            ' 1 is chosen when the HTML box is checked, and 0 otherwise.
            oMailer.Message.BodyFormat = 1
        Else
            oMailer.Message.BodyFormat = 0
        End If

        ' Send message
        If oMailer.Send Then
            MsgBox("The message was sent successfully")
        Else
            Me.DisplayError()
        End If

        ' Runs after both success and failure, and is guarded by Connected.
        If oMailer.Connected Then oMailer.Disconnect()

    End Sub

    Private Sub FormMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Needs the COM component registered under this ProgID.
        Me.oMailer = CreateObject("MailBee.SMTP")

    End Sub

End Class
