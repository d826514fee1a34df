' 003_IMAP4Demo1: "Get last message" through the form as Main builds it.
Public Class IMAP4Demo1Tests

    ''' <summary>
    ''' Press returns the text of every message box the click opened, so AreEqual requires the
    ''' refusal to be the only one, and the empty From box shows no message was filled in.
    ''' </summary>
    <Test> Public Sub GetLastMessageShowsTheLicenceRefusalAndLeavesTheFields()
        Using form = Shown(New IMAP4Demo1.FormMain())
            Find(Of TextBox)(form, "textBoxLicenseKey").Text = "any key"
            Find(Of TextBox)(form, "textBoxIMAP4Server").Text = "mail.example.org"

            Dim shown = Press(Find(Of Button)(form, "buttonLastMessage"))

            CollectionAssert.AreEqual({"The licence key is not valid, Error #10"}, shown)
            Assert.AreEqual("", Find(Of TextBox)(form, "textBoxFrom").Text)
        End Using
    End Sub

End Class
