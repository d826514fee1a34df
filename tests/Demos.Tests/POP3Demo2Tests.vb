' 007_POP3Demo2: retrieving, and stepping through retrieved messages, through the form as Main
' builds it.
Public Class POP3Demo2Tests

    ''' <summary>
    ''' SetUp shows a fresh form before each test and TearDown disposes it, so the list put into one
    ''' form never reaches another test.
    ''' </summary>
    Private form As POP3Demo2.FormMain

    <SetUp> Public Sub Open()
        form = Shown(New POP3Demo2.FormMain())
    End Sub

    <TearDown> Public Sub Close()
        form.Dispose()
    End Sub

    <Test> Public Sub RetrieveWithNoServerUsesLocalhostAndShowsTheLicenceRefusal()
        Find(Of TextBox)(form, "textBoxLicenseKey").Text = "any key"

        Dim shown = Press(Find(Of Button)(form, "buttonRetrieveMail"))

        CollectionAssert.AreEqual({"The licence key is not valid, Error #10"}, shown)
        ' With the server box left empty, the retrieve fills in localhost, and the refusal then
        ' sets the status to Failed while the button stays enabled.
        Assert.AreEqual("localhost", Find(Of TextBox)(form, "textBoxPOP3Server").Text)
        Assert.AreEqual("Failed", Find(Of Label)(form, "labelStatus").Text)
        Assert.IsTrue(Find(Of Button)(form, "buttonRetrieveMail").Enabled)
    End Sub

    <Test> Public Sub NextAndPreviousWalkTheMessagesAndStopAtTheEnds()
        Dim first As MailBee.Message = CreateObject("MailBee.Message")
        first.FromAddr = "ann@example.org"
        first.BodyText = "<p>html</p>"
        first.AltBodyText = "plain"
        first.BodyFormat = 1
        Dim second As MailBee.Message = CreateObject("MailBee.Message")
        second.FromAddr = "bob@example.org"
        second.BodyText = "text"
        second.AddAttachment(Path.GetTempFileName())
        second.AddAttachment(Path.GetTempFileName())
        ' Reflection puts the two messages into the private oMsgs field, which DisplayNextOrPrev
        ' walks without any server.
        form.GetType().GetField("oMsgs", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(form, New MessageList(first, second))
        Dim nextButton = Find(Of Button)(form, "buttonNextMessage")
        Dim previousButton = Find(Of Button)(form, "buttonPrevMessage")

        ' The first step forward shows message one; its BodyFormat of 1 selects AltBodyText for
        ' the body box, and Previous is disabled at the start.
        form.DisplayNextOrPrev(True)
        Assert.AreEqual("ann@example.org", Find(Of TextBox)(form, "textBoxFrom").Text)
        Assert.AreEqual("plain", Find(Of TextBox)(form, "textBoxBody").Text)
        Assert.IsTrue(nextButton.Enabled)
        Assert.IsFalse(previousButton.Enabled)
        ' Stepping back from the first message keeps the index at 1 instead of going to 0.
        form.DisplayNextOrPrev(False)
        Assert.AreEqual("1", Find(Of Label)(form, "labelCurIdx").Text)

        ' Two steps forward from 1 stop at 2, the last message, where Next turns disabled and
        ' Previous enabled.
        form.DisplayNextOrPrev(True)
        form.DisplayNextOrPrev(True)
        Assert.AreEqual("2", Find(Of Label)(form, "labelCurIdx").Text)
        Assert.AreEqual("text", Find(Of TextBox)(form, "textBoxBody").Text)
        ' The component's attachment collection is indexed from 1, and the names are joined with a
        ' comma and space.
        Assert.AreEqual(second.Attachments(1).Filename & ", " & second.Attachments(2).Filename, Find(Of TextBox)(form, "textBoxAttachments").Text)
        Assert.IsFalse(nextButton.Enabled)
        Assert.IsTrue(previousButton.Enabled)

        ' Back from 2 returns to the first message.
        form.DisplayNextOrPrev(False)
        Assert.AreEqual("ann@example.org", Find(Of TextBox)(form, "textBoxFrom").Text)
    End Sub

    ''' <summary>Messages as a retrieve hands them to the form.</summary>
    Private Class MessageList
        Implements MailBee.Messages

        Private ReadOnly items As MailBee.Message()

        Public Sub New(ParamArray items As MailBee.Message())
            Me.items = items
        End Sub

        Public ReadOnly Property Count As Integer Implements MailBee.Messages.Count
            Get
                Return items.Length
            End Get
        End Property

        ''' <summary>
        ''' Index is 1-based like the component's collections, so Item(1) returns items(0) and
        ''' Item(Count) the last.
        ''' </summary>
        Default Public ReadOnly Property Item(Index As Integer) As MailBee.Message Implements MailBee.Messages.Item
            Get
                Return items(Index - 1)
            End Get
        End Property
    End Class

End Class
