' 006_IMAP4Demo2 (VB): the mail list and the message viewer, through the forms as the program
' builds them.
Public Class IMAP4Demo2Tests

    <Test> Public Sub GetMailListShowsTheLicenceRefusalThroughDisplayError()
        Using form = Shown(New IMAP4Demo2.FormMain())
            Find(Of TextBox)(form, "textBoxKey").Text = "any key"

            Dim shown = Press(Find(Of Button)(form, "buttonGetMailList"))

            CollectionAssert.AreEqual({"The licence key is not valid, Error #10"}, shown)
            ' After the refusal the status label reads Failed and the button is left enabled, so
            ' the list can be requested again.
            Assert.AreEqual("Failed", Find(Of Label)(form, "labelStatus").Text)
            Assert.IsTrue(Find(Of Button)(form, "buttonGetMailList").Enabled)
        End Using
    End Sub

    <Test> Public Sub FormViewMsgShowsTheMessageAndItsAttachmentNames()
        Dim message As MailBee.Message = CreateObject("MailBee.Message")
        message.FromAddr = "ann@example.org"
        message.Subject = "Report"
        message.Date = "Tue, 01 Jan 2002 10:00:00 +0200"
        message.BodyText = "the body"
        ' GetTempFileName creates real empty files, so AddAttachment has paths it can read; only
        ' their file names are expected in the viewer.
        Dim first = Path.GetTempFileName(), second = Path.GetTempFileName()
        message.AddAttachment(first)
        message.AddAttachment(second)

        Using view = Shown(New IMAP4Demo2.FormViewMsg(message))
            Dim texts = AllControls(view).OfType(Of TextBox)().Select(Function(box) box.Text).ToList()
            ' IsSubsetOf ignores order and the unset To box, but the names must be joined by a
            ' comma and space in the order added, as FormViewMsg joins them; message.Date is read
            ' back, so the check holds in whatever form the component stores it.
            CollectionAssert.IsSubsetOf({"ann@example.org", "Report", message.Date, "the body", Path.GetFileName(first) & ", " & Path.GetFileName(second)}, texts)
        End Using
    End Sub

End Class
