' Reads the newest Inbox message through a late-bound MailBee IMAP4 COM object and fills the
' form's read-only boxes with it. Main starts the form. Each click of the button builds a fresh
' IMAP4 object from the four settings boxes, connects, selects Inbox, and retrieves the message
' whose number equals the mailbox's message count. Any failing step passes that same object to
' DisplayError, which turns its ErrCode, ErrDesc and ServerResponse into a message box. No
' connection or object is kept between clicks.
Public Class FormMain

    ''' <summary>
    ''' Windows Forms and the COM object created on this thread both need a single-threaded
    ''' apartment.
    ''' </summary>
    <STAThread()> _
    Public Shared Sub Main()
        Application.Run(New FormMain())
    End Sub

    ''' <summary>
    ''' InitializeComponent must run before any control field is used, since it creates every box
    ''' the click handler reads and writes.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#Region "Helper Function for Error Handling"

    ' This function is for error reporting only
    Public Sub DisplayError(ByVal oMailer As Object)
        Dim sErrDescription As String

        Select Case oMailer.ErrCode
            Case 3
                sErrDescription = "No machine under this name"
            Case 4
                sErrDescription = "No such IP or IMAP4 service is not available"
            Case 5
                sErrDescription = "Timeout occurred"
            Case 6
                sErrDescription = "Connection aborted by the server"
            Case 8
                sErrDescription = "Unknown connection error"
            Case 303
                sErrDescription = "Username is empty"
                ' Add more error codes here if desired (descriptions are 
                ' returned by default if there is no appropriate case)
            Case Else
                sErrDescription = oMailer.ErrDesc ' returned by default
        End Select

        ' The server's reply is added on a second line only when there is one; for example, code 5
        ' with no reply shows "Timeout occurred, Error #5".
        If Not (oMailer.ServerResponse = "") Then
            MsgBox(sErrDescription & ", Error #" _
                & oMailer.ErrCode & vbCrLf _
                & "Server responded: " & oMailer.ServerResponse)
        Else
            MsgBox(sErrDescription & ", Error #" & oMailer.ErrCode)
        End If
    End Sub

#End Region

    ' Display the last message (BodyText and what not) on screen.
    ' The code should be self-explaining
    Private Sub buttonLastMessage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonLastMessage.Click
        ' Because it is declared As Object, every member call below is late-bound and resolved at
        ' run time, and CreateObject throws if the MailBee.IMAP4 class is not registered.
        Dim Imap As Object = CreateObject("MailBee.IMAP4")
        With Imap
            .LicenseKey = textBoxLicenseKey.Text
            .ServerName = textBoxIMAP4Server.Text
            .UserName = textBoxIMAP4UserName.Text
            .Password = textBoxIMAP4Password.Text
        End With

        ' Connect to the IMAP4 server
        If Imap.Connect() Then
            ' Access message base
            If Imap.SelectMailbox("Inbox") Then
                ' Check if message box is empty
                If Imap.MessageCount > 0 Then
                    ' Retrieve the message
                    Dim oMessage As Object
                    ' IMAP numbers messages from 1 upward, so passing the count fetches the
                    ' highest-numbered one; with 12 messages it retrieves number 12.
                    oMessage = Imap.RetrieveSingleMessage _
                       (Imap.MessageCount, False)

                    ' Process Errors if any
                    If Not Imap.IsError Then

                        ' Rest is not error, do your thing here
                        textBoxFrom.Text = oMessage.FromAddr
                        textBoxTo.Text = oMessage.ToAddr
                        textBoxSubject.Text = oMessage.Subject
                        ' Check message body format: Plain text or HTML
                        If oMessage.BodyFormat = 1 Then
                            ' It's plain text - show body text
                            textBoxBody.Text = oMessage.AltBodyText
                        Else
                            ' It's HTML - show HTML source
                            textBoxBody.Text = oMessage.BodyText
                        End If

                        ' Clearing first stops names from an earlier click from remaining, and
                        ' lets the empty-box test below tell the first attachment from the rest.
                        textBoxAttachments.Text = ""
                        Dim attachment As Object
                        For Each attachment In oMessage.Attachments
                            If Len(textBoxAttachments.Text) = 0 Then
                                textBoxAttachments.Text = attachment.FileName
                            Else
                                ' Later names are joined with a comma and no space, so a.pdf
                                ' followed by b.png gives "a.pdf,b.png".
                                textBoxAttachments.Text = textBoxAttachments.Text & "," & attachment.FileName
                            End If
                        Next

                    Else
                        ' There is an IMAP4-error - use error reporting function
                        DisplayError(Imap)
                    End If
                Else
                    MsgBox("Mailbox is empty")
                End If
            Else
                ' Error accessing the "Inbox" message base
                ' Use error reporting function to get description
                DisplayError(Imap)
            End If

            ' Don't forget to disconnect
            Imap.Disconnect()
        Else
            ' Error connecting to the IMAP4 server - use error reporting function
            DisplayError(Imap)
        End If

    End Sub
End Class
