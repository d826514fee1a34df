' 004_SMTPDemo1: composing, attachments and sending, through the form as Main builds it.
Public Class SMTPDemo1Tests

    ''' <summary>
    ''' SetUp shows a fresh form before each test and TearDown disposes it, so attachments and the
    ''' mailer never carry over between tests.
    ''' </summary>
    Private form As SMTPDemo1.FormMain

    <SetUp> Public Sub Open()
        form = Shown(New SMTPDemo1.FormMain())
    End Sub

    <TearDown> Public Sub Close()
        form.Dispose()
    End Sub

    <Test> Public Sub AddingTwoFilesThenClearingEmptiesTheListAndTheMessage()
        Dim first = Path.GetTempFileName(), second = Path.GetTempFileName()
        ' Five characters give the second file a size of 5, checked below as attachments(2).Size;
        ' the first file stays empty.
        File.WriteAllText(second, "12345")
        ' Each extra argument is typed into the file dialog the button opens, so the list receives
        ' the full paths in order.
        Press(Find(Of Button)(form, "buttonAddAttach"), first)
        Press(Find(Of Button)(form, "buttonAddAttach"), second)
        Dim list = Find(Of ListBox)(form, "listBoxAttachs")
        CollectionAssert.AreEqual({first, second}, list.Items)
        ' The collection is read once here and checked again after clearing, so the final Count of
        ' 0 comes from this same object.
        Dim attachments = Mailer(form).Message.Attachments
        Assert.AreEqual(2, attachments.Count)
        Assert.AreEqual(5, attachments(2).Size)

        Press(Find(Of Button)(form, "buttonClearAttachmentsList"))

        Assert.AreEqual(0, list.Items.Count)
        Assert.AreEqual(0, attachments.Count)
    End Sub

    <Test> Public Sub SendHandsTheFieldsToTheComponentAndShowsItsLicenceRefusal()
        Find(Of TextBox)(form, "textBoxKey").Text = "any key"
        Find(Of TextBox)(form, "textBoxSMTPServer").Text = "mail.example.org"
        Find(Of TextBox)(form, "textBoxFrom").Text = "me@example.org"
        Find(Of TextBox)(form, "textBoxTo").Text = "you@example.org"
        Find(Of TextBox)(form, "textBoxSubject").Text = "Hello"
        Find(Of TextBox)(form, "textBoxBody").Text = "<b>Hi</b>"
        ' Ticking the HTML box is what the BodyFormat of 1 checked below reflects.
        Find(Of CheckBox)(form, "checkBoxHTML").Checked = True

        Dim shown = Press(Find(Of Button)(form, "buttonSendMail"))

        CollectionAssert.AreEqual({"The licence key is not valid, Error #10"}, shown)
        ' Even though sending is refused, the mailer still holds what the click copied from the
        ' form: server, AuthMethod 0 without the auth box, recipient, body and format.
        Dim mailer = SMTPDemo1Tests.Mailer(form)
        Assert.AreEqual("mail.example.org", mailer.ServerName)
        Assert.AreEqual(0, mailer.AuthMethod)
        Assert.AreEqual("you@example.org", mailer.Message.ToAddr)
        Assert.AreEqual("<b>Hi</b>", mailer.Message.BodyText)
        Assert.AreEqual(1, mailer.Message.BodyFormat)
    End Sub

    <Test> Public Sub TheAuthBoxEnablesTheLoginAndSendsWithIt()
        Dim useAuth = Find(Of CheckBox)(form, "checkBoxUseAuth")
        Dim user = Find(Of TextBox)(form, "textBoxSMTPUserName")
        Assert.IsFalse(user.Enabled)

        useAuth.Checked = True
        Assert.IsTrue(user.Enabled And Find(Of TextBox)(form, "textBoxSMTPPassword").Enabled)
        user.Text = "me"
        Press(Find(Of Button)(form, "buttonSendMail"))
        ' With the auth box ticked the send uses AuthMethod 2 and the typed user name, though the
        ' licence is still refused.
        Assert.AreEqual(2, Mailer(form).AuthMethod)
        Assert.AreEqual("me", Mailer(form).UserName)

        useAuth.Checked = False
        Assert.IsFalse(user.Enabled Or Find(Of TextBox)(form, "textBoxSMTPPassword").Enabled)
    End Sub

    ''' <summary>
    ''' Reads the private oMailer field by reflection and returns it as Object, so the tests reach
    ''' its members by late binding.
    ''' </summary>
    Friend Shared Function Mailer(owner As Form) As Object
        Return owner.GetType().GetField("oMailer", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(owner)
    End Function

End Class
