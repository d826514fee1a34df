' A modal viewer of one downloaded message: from, to, subject, date, attachment names and body.

Namespace IMAP4Demo2
Public Class FormViewMsg
    Inherits System.Windows.Forms.Form

    Friend textBoxFrom As New TextBox()
    Friend textBoxTo As New TextBox()
    Friend textBoxSubject As New TextBox()
    Friend textBoxDate As New TextBox()
    Friend textBoxAttachments As New TextBox()
    Friend textBoxBody As New TextBox()

    Public Sub New(ByVal oMessage As MailBee.Message)
        MyBase.New()
        Me.Text = "View message"
        Me.ClientSize = New Size(520, 420)

        textBoxBody.Multiline = True
        textBoxBody.ScrollBars = ScrollBars.Both
        textBoxBody.Dock = DockStyle.Fill
        Me.Controls.Add(textBoxBody)
        AddField("Attachments:", textBoxAttachments)
        AddField("Date:", textBoxDate)
        AddField("Subject:", textBoxSubject)
        AddField("To:", textBoxTo)
        AddField("From:", textBoxFrom)

        textBoxFrom.Text = oMessage.FromAddr
        textBoxTo.Text = oMessage.ToAddr
        textBoxSubject.Text = oMessage.Subject
        textBoxDate.Text = oMessage.Date
        ' As in the other demos, a BodyFormat of 1 shows the alternative body text.
        If oMessage.BodyFormat = 1 Then
            textBoxBody.Text = oMessage.AltBodyText
        Else
            textBoxBody.Text = oMessage.BodyText
        End If

        Dim oAttachment As MailBee.Attachment
        For Each oAttachment In oMessage.Attachments
            If textBoxAttachments.Text <> "" Then textBoxAttachments.Text &= ", "
            textBoxAttachments.Text &= oAttachment.Filename
        Next
    End Sub

    ''' <summary>
    ''' Docks a read-only box with its caption at the top, above the fields added before it.
    ''' </summary>
    Private Sub AddField(ByVal sCaption As String, ByVal oBox As TextBox)
        Dim oRow As New Panel()
        oRow.Dock = DockStyle.Top
        oRow.Height = oBox.Height + 6
        oBox.ReadOnly = True
        oBox.Dock = DockStyle.Fill
        oRow.Controls.Add(oBox)
        Dim oLabel As New Label()
        oLabel.Text = sCaption
        oLabel.Dock = DockStyle.Left
        oLabel.Width = 80
        oRow.Controls.Add(oLabel)
        Me.Controls.Add(oRow)
    End Sub
End Class
End Namespace
