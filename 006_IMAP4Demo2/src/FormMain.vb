' Builds the main window of an IMAP mail demo around one shared MailBee.IMAP4 object that the form
' creates on load. Each action opens its own session (connect, select Inbox, work, disconnect).
' Listing the inbox searches for message numbers, fetches one envelope per number, and fills one
' list row per envelope, storing the number in the row's Tag. Opening a row reads that Tag,
' fetches the message size, downloads the message with byte progress, and shows it in a modal
' viewer. Application.DoEvents keeps the UI responsive, so the code checks the shared abort flag
' after each pump.
Imports MailBee

Namespace IMAP4Demo2
Public Class FormMain

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    ''' <summary>
    ''' Declared WithEvents so that oMailer_OnReceiveData receives download progress; the object is
    ''' created in FormMain_Load, not here.
    ''' </summary>
    Private WithEvents oMailer As MailBee.IMAP4

    ''' <summary>
    ''' Set only by FormMain_Closing. Because DoEvents can run the close while a handler is still
    ''' working, each handler checks this flag after pumping and calls Application.Exit instead of
    ''' using a closing form.
    ''' </summary>
    Dim blnAborted As Boolean
    ''' <summary>
    ''' Holds the expected size of a message during a download, or -1 when no download is running;
    ''' the progress handler prints only while the value is above -1.
    ''' </summary>
    Dim nCurMsgSize As Long

    ''' <summary>
    ''' The parameter is untyped, so the members are resolved at run time. A few known codes get
    ''' fixed text and all others use ErrDesc; the server's last reply is appended only when it is
    ''' not empty.
    ''' </summary>
    Public Sub DisplayError(ByVal oMailer)
        Dim sMsg As String

        Select Case oMailer.ErrCode
            Case 3
                sMsg = "No machine under this name"
            Case 4
                sMsg = "No such IP or IMAP4 service is not available"
            Case 5
                sMsg = "Timeout occurred"
            Case 6
                sMsg = "Connection aborted by the server"
            Case 8
                sMsg = "Unknown connection error"
            Case 303
                sMsg = "Username is empty"
            Case Else
                sMsg = oMailer.ErrDesc
        End Select

        If oMailer.ServerResponse <> "" Then
            MsgBox(sMsg & ", Error #" & oMailer.ErrCode & vbNewLine & _
                "Server responded: " & oMailer.ServerResponse)
        Else
            MsgBox(sMsg & ", Error #" & oMailer.ErrCode)
        End If
    End Sub

    ''' <summary>
    ''' Recursive. A multipart node returns the sum of its children, and a leaf counts 1 if it is
    ''' marked as an attachment, has a file name, or is an embedded message. Example: a multipart
    ''' holding a text part and a part with file name "a.pdf" gives 0 + 1 = 1. An embedded message
    ''' leaf counts as 1 and is not searched further.
    ''' </summary>
    Public Function GetAttachmentsCount(ByVal oBodyPart As MailBee.BodyPartStructure)
        Dim nAttachmentsCount
        nAttachmentsCount = 0

        If oBodyPart.IsMultipart Then
            Dim oSubPart As MailBee.BodyPartStructure
            For Each oSubPart In oBodyPart.SubParts
                nAttachmentsCount = nAttachmentsCount + GetAttachmentsCount(oSubPart)
            Next
        Else
            If (oBodyPart.Disposition = "attachment" Or _
                oBodyPart.Filename <> "" Or _
                oBodyPart.ContentCommonType = "message") Then
                nAttachmentsCount = 1
            End If
        End If

        GetAttachmentsCount = nAttachmentsCount
    End Function

    Private Sub buttonGetMailList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonGetMailList.Click
        ' Disabled so a second click cannot start this handler again while DoEvents pumps clicks;
        ' it is enabled again at the end.
        buttonGetMailList.Enabled = False

        Dim i As Long
        Dim nMsgNum As Long
        Dim nStep As Long
        Dim nStart As Long
        Dim nEnd As Long
        ' Set by a failed step, so the status stays "Failed" after the disconnect.
        Dim blnFailed As Boolean = False
        ' Used only for its date parser when the Date column is filled.
        Dim oMessage As MailBee.Message = CreateObject("MailBee.Message")

        listViewMsgs.Items.Clear()

        oMailer.LicenseKey = textBoxKey.Text
        oMailer.EnableEvents = True
        oMailer.ServerName = textBoxIMAPServer.Text
        oMailer.UserName = textBoxIMAPUser.Text
        oMailer.Password = textBoxIMAPPassword.Text

        labelStatus.Text = "Connecting..."
        Application.DoEvents()
        If blnAborted = True Then Application.Exit() : Exit Sub

        ' Every exit from the connected branch goes through the Disconnect below, whether the
        ' mailbox step failed or not.
        If oMailer.Connect("") Then

            labelStatus.Text = "Selecting Inbox..."
            Application.DoEvents()
            If blnAborted = True Then Application.Exit() : Exit Sub

            If oMailer.SelectMailbox("Inbox") Then

                labelStatus.Text = "Message search..."
                Application.DoEvents()
                If blnAborted = True Then Application.Exit() : Exit Sub

                ' The array of message numbers that Search returns.
                Dim oUids As Object

                If checkBoxNewOnly.Checked Then
                    oUids = oMailer.Search(True, "NEW")
                Else
                    oUids = oMailer.Search(True, "ALL")
                End If

                If oMailer.IsError = False Then
                    ' If the array is empty, UBound is below LBound, so the user is told there are
                    ' no messages.
                    If UBound(oUids) >= LBound(oUids) Then
                        ' The loop walks the indexes of the array, and loads the message number
                        ' at each. With results {2,5,9} and newest first, nStart=2, nEnd=0,
                        ' nStep=-1, so the numbers 9, 5, 2 are loaded.
                        If checkBoxNewerFirst.Checked = True Then
                            nStart = UBound(oUids)
                            nEnd = LBound(oUids)
                            nStep = -1
                        Else
                            nStart = LBound(oUids)
                            nEnd = UBound(oUids)
                            nStep = 1
                        End If

                        nMsgNum = 1
                        ' The count of results, used only for the "envelope nMsgNum of nTotal"
                        ' status text.
                        Dim nTotal As Long = UBound(oUids) - LBound(oUids) + 1
                        For i = nStart To nEnd Step nStep
                            Dim oEnvelopes As MailBee.Envelopes

                            labelStatus.Text = "Loading envelope " + CStr(nMsgNum) + " of " + CStr(nTotal) + "..."
                            Application.DoEvents()
                            If blnAborted = True Then Application.Exit() : Exit Sub

                            oEnvelopes = oMailer.RetrieveEnvelopesEx(oUids(i), oUids(i), True, True)
                            If oMailer.IsError = False Then
                                ' A row is added only when exactly one envelope comes back;
                                ' otherwise the number is skipped without an error message.
                                If oEnvelopes.Count = 1 Then
                                    'Entry Found
                                    Dim oEnvelope = oEnvelopes(1)

                                    Dim nHasAttachment As Long
                                    nHasAttachment = 0
                                    If GetAttachmentsCount(oEnvelope.BodyStructure) > 0 Then
                                        nHasAttachment = 1
                                    End If

                                    Dim li As New ListViewItem()
                                    ' listViewMsgs_ItemActivate reads this message number back to
                                    ' fetch the full message.
                                    li.Tag = oUids(i)
                                    li.SubItems(0).Text = ""
                                    If nHasAttachment = 1 Then
                                        ' Index 0 selects the first image in ImageListMsgIcons,
                                        ' the list's StateImageList, as the attachment mark. Rows
                                        ' without attachments keep the default state image.
                                        li.StateImageIndex = 0
                                    End If

                                    li.SubItems.Add(oEnvelope.FromAddr)
                                    li.SubItems.Add(oEnvelope.ToAddr)
                                    li.SubItems.Add(oEnvelope.Subject)
                                    li.SubItems.Add(oMessage.GetDateFromString(oEnvelope.Date, True).ToString)

                                    listViewMsgs.Items.Add(li)
                                End If
                            Else
                                ' The abort check comes before DisplayError so that closing the
                                ' window mid-call does not raise an error box.
                                If blnAborted = True Then Application.Exit() : Exit Sub
                                labelStatus.Text = "Failed"
                                blnFailed = True
                                DisplayError(oMailer)
                                Exit For
                            End If
                            nMsgNum = nMsgNum + 1
                        Next
                    Else
                        If checkBoxNewOnly.Checked Then
                            MsgBox("Mailbox contains no new messages")
                        Else
                            MsgBox("Mailbox contains no messages")
                        End If
                    End If
                Else
                    If blnAborted = True Then Application.Exit() : Exit Sub
                    labelStatus.Text = "Failed"
                    blnFailed = True
                    DisplayError(oMailer)
                End If
            Else
                If blnAborted = True Then Application.Exit() : Exit Sub
                labelStatus.Text = "Failed"
                blnFailed = True
                DisplayError(oMailer)
            End If

            labelStatus.Text = "Disconnecting..."
            Application.DoEvents()
            If blnAborted = True Then Application.Exit() : Exit Sub

            oMailer.Disconnect()

            If blnAborted = True Then Application.Exit() : Exit Sub

            If blnFailed Then labelStatus.Text = "Failed" Else labelStatus.Text = "Successful"
        Else
            If blnAborted = True Then Application.Exit() : Exit Sub
            labelStatus.Text = "Failed"
            DisplayError(oMailer)
        End If
        buttonGetMailList.Enabled = True
    End Sub

    Private Sub FormMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The mailer is created here rather than in New, so it exists before any click handler can
        ' run.
        oMailer = CreateObject("MailBee.IMAP4")
        blnAborted = False
        nCurMsgSize = -1
    End Sub

    Private Sub FormMain_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        blnAborted = True
        ' Aborting a busy call makes the pending library call return, and the handler waiting on
        ' it then sees blnAborted.
        If oMailer.Busy Then
            oMailer.Abort()
        End If
    End Sub

    ''' <summary>
    ''' Opens a fresh session for each activation, because the listing handler disconnects when it
    ''' finishes.
    ''' </summary>
    Private Sub listViewMsgs_ItemActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles listViewMsgs.ItemActivate
        buttonGetMailList.Enabled = False

        labelStatus.Text = "Connecting..."
        Application.DoEvents()
        If oMailer.Connect("") Then

            labelStatus.Text = "Selecting Inbox..."
            Application.DoEvents()
            If blnAborted = True Then Application.Exit() : Exit Sub

            If oMailer.SelectMailbox("Inbox") Then
                Dim nMsg As Long
                ' sender is listViewMsgs; its focused item is the activated row, and its Tag holds
                ' the message number.
                nMsg = Convert.ToInt32(sender.FocusedItem.Tag)

                labelStatus.Text = "Obtaining message size..."
                Application.DoEvents()
                If blnAborted = True Then Application.Exit() : Exit Sub

                ' The size is read first so the progress text can show a total.
                nCurMsgSize = oMailer.RetrieveMessagesSize(nMsg, nMsg, True)

                If oMailer.IsError = False Then
                    labelStatus.Text = "Retrieving message, 0 bytes of " & CStr(nCurMsgSize) & " received"

                    Application.DoEvents()
                    If blnAborted = True Then Application.Exit() : Exit Sub

                    Dim oCurMessage As MailBee.Message = oMailer.RetrieveSingleMessage(nMsg, True)

                    ' Reset before the result is checked, so progress events from later calls
                    ' print nothing.
                    nCurMsgSize = -1

                    If oMailer.IsError = False Then
                        labelStatus.Text = "Disconnecting..."
                        Application.DoEvents()
                        If blnAborted = True Then Application.Exit() : Exit Sub

                        oMailer.Disconnect()

                        If blnAborted = True Then Exit Sub

                        Dim formViewMsg As New FormViewMsg(oCurMessage)
                        labelStatus.Text = "Viewing message"
                        ' Modal, and the connection is already closed, so the viewer works only on
                        ' the downloaded Message object.
                        formViewMsg.ShowDialog()
                        formViewMsg.Dispose()
                        labelStatus.Text = "Successful"
                    Else
                        If blnAborted = True Then Application.Exit() : Exit Sub
                        labelStatus.Text = "Failed"
                        DisplayError(oMailer)
                    End If
                Else
                    If blnAborted = True Then Application.Exit() : Exit Sub
                    labelStatus.Text = "Failed"
                    DisplayError(oMailer)
                End If
            Else
                If blnAborted = True Then Application.Exit() : Exit Sub
                labelStatus.Text = "Failed"
                DisplayError(oMailer)
            End If

            ' Reached on the failure paths; the success path has already disconnected.
            If oMailer.Connected Then
                oMailer.Disconnect()
            End If
        Else
            If blnAborted = True Then Application.Exit() : Exit Sub
            labelStatus.Text = "Failed"
            DisplayError(oMailer)
        End If

        buttonGetMailList.Enabled = True
    End Sub

    ''' <summary>
    ''' Proceed is left unchanged, so progress reporting never cancels the transfer.
    ''' </summary>
    Private Sub oMailer_OnReceiveData(ByVal BytesReceived As Integer, ByRef Proceed As Boolean) Handles oMailer.OnReceiveData
        If nCurMsgSize > -1 Then
            labelStatus.Text = "Retrieving message, " & BytesReceived & " bytes of " & CStr(nCurMsgSize) & " received"
        End If
    End Sub
End Class
End Namespace
