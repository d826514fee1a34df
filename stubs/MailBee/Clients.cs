// Stand-in for the native mail component, which cannot be had here: its SMTP, POP3 and IMAP4
// clients. Connect and Send end in the licence refusal of Session, so every call that needs a
// session reports "Not connected"; nothing is ever received, so no event is raised.
namespace MailBeeStandIn
{
    using System.Runtime.InteropServices;
    using MailBee;

    [ProgId("MailBee.SMTP"), ComVisible(true)]
    public class SMTP : Session
    {
        /// <summary>0 sends without authentication, 2 logs in with UserName and Password.</summary>
        public int AuthMethod { get; set; }
        public MailBee.Message Message { get; set; } = new Message();

        public bool Send()
        {
            return OpenSession();
        }
    }

    [ProgId("MailBee.POP3"), ComVisible(true)]
    public class POP3 : Session, MailBee.POP3
    {
        public event _IPOP3Events_OnMessageCompleteEventHandler OnMessageComplete;
        public event _IPOP3Events_OnReceiveCompleteEventHandler OnReceiveComplete;
        public event _IPOP3Events_OnReceiveProgressEventHandler OnReceiveProgress;
        public event _IPOP3Events_OnReceiveStartEventHandler OnReceiveStart;

        /// <summary>
        /// In this stub, Connect never reaches a server: it fails with licence error 10 whatever
        /// key, server or account is set, and IMAP4's Connect below also ignores its arguments. The
        /// component's Connect, by contrast, logs on to the POP3 server.
        /// </summary>
        public bool Connect() => OpenSession();
        public int MessageCount => NotConnected<int>();
        public Messages RetrieveMessages() => NotConnected<Messages>();
        public Messages RetrieveHeaders() => NotConnected<Messages>();
        public MailBee.Message RetrieveSingleMessage(int Index) => NotConnected<MailBee.Message>();
    }

    [ProgId("MailBee.IMAP4"), ComVisible(true)]
    public class IMAP4 : Session, MailBee.IMAP4
    {
        public event _IIMAP4Events_OnAlertEventHandler OnAlert;
        public event _IIMAP4Events_OnStatusChangeEventHandler OnStatusChange;
        public event _IIMAP4Events_OnReceiveDataEventHandler OnReceiveData;

        public bool Connect(string ServerName = "", int PortNumber = 0, string UserName = "", string Password = "") => OpenSession();
        public int MessageCount => NotConnected<int>();
        public bool SelectMailbox(string MailboxName) => NotConnected<bool>();
        public object Search(bool AsUID, string Condition = "ALL", string Charset = "") => NotConnected<object>();
        public Envelopes RetrieveEnvelopesEx(int First, int Last, bool AsUID, bool AlsoGetBodyStructure = false, bool AlsoGetMessagePreview = false, int BodyPreviewSize = 0) => NotConnected<Envelopes>();
        public MailBee.Message RetrieveSingleMessage(int Index, bool AsUID) => NotConnected<MailBee.Message>();
        public int RetrieveMessagesSize(int First, int Last, bool AsUID) => NotConnected<int>();

        // The rest of IIMAP4, which no demo calls.
        bool IIMAP4.ExamineMailbox(string MailboxName) => NotConnected<bool>();
        string IIMAP4.SendCommand(string Command) => NotConnected<string>();
        bool IIMAP4.ClearLog() => true;
        MailBee.Message IIMAP4.RetrieveSingleMessageHeaders(int Index, bool AsUID, int BodyPreviewSize) => NotConnected<MailBee.Message>();
        int IIMAP4.RetrieveTotalSize() => NotConnected<int>();
        Mailboxes IIMAP4.RetrieveMailboxes(bool SubscribedOnly) => NotConnected<Mailboxes>();
        bool IIMAP4.DeleteMessages(int First, int Last, bool AsUID) => NotConnected<bool>();
        bool IIMAP4.Expunge() => NotConnected<bool>();
        bool IIMAP4.ExpungeAndClose() => NotConnected<bool>();
        bool IIMAP4.Subscribe(string MailboxName) => NotConnected<bool>();
        bool IIMAP4.Unsubscribe(string MailboxName) => NotConnected<bool>();
        bool IIMAP4.Ping() => NotConnected<bool>();
        bool IIMAP4.CreateMailbox(string MailboxName) => NotConnected<bool>();
        bool IIMAP4.DeleteMailbox(string MailboxName) => NotConnected<bool>();
        bool IIMAP4.RenameMailbox(string OldName, string NewName) => NotConnected<bool>();
        bool IIMAP4.CopyMessages(string MailboxName, int First, int Last, bool AsUID) => NotConnected<bool>();
        Envelopes IIMAP4.RetrieveEnvelopes(int First, int Last, bool AsUID) => NotConnected<Envelopes>();
        bool IIMAP4.AppendMessage(string MailboxName, string Message, string Date, int Flags, int Options) => NotConnected<bool>();
        bool IIMAP4.SetFlagsForMessage(int Index, bool AsUID, int Flags, int Action) => NotConnected<bool>();
        Mailboxes IIMAP4.RetrieveMailboxesEx(string RootMailboxName, bool SubscribedOnly, bool OneLevelOnly) => NotConnected<Mailboxes>();
        int IIMAP4.GetMailboxQuota(string MailboxName) => NotConnected<int>();
    }
}
