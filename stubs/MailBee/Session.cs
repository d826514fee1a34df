// Stand-in for the native mail component, which cannot be had here: the error state and the
// licence check that its SMTP, POP3 and IMAP4 clients share.
namespace MailBeeStandIn
{
    public abstract class Session
    {
        public const int LicenseErrorCode = 10;
        public const int NotConnectedErrorCode = 7;

        public string LicenseKey { get; set; } = "";
        public string ServerName { get; set; } = "";
        public string UserName { get; set; } = "";
        public string Password { get; set; } = "";
        public bool EnableEvents { get; set; }
        public bool IsError { get; private set; }
        public int ErrCode { get; private set; }
        public string ErrDesc { get; private set; } = "";
        /// <summary>No server is ever contacted, so there is no reply to show.</summary>
        public string ServerResponse => "";
        /// <summary>Every call returns at once, so none is ever in progress.</summary>
        public bool Busy => false;
        /// <summary>No key passes the licence check, so no session is ever open.</summary>
        public bool Connected => false;

        /// <summary>
        /// Checks the licence key before any server is contacted. No key is issued for the
        /// stand-in, so every key is refused and the session stays closed.
        /// </summary>
        protected bool OpenSession()
        {
            Fail(LicenseErrorCode, "The licence key is not valid");
            return false;
        }

        /// <summary>
        /// What every call that needs an open session gives while there is none.
        /// </summary>
        protected T NotConnected<T>()
        {
            Fail(NotConnectedErrorCode, "Not connected");
            return default(T);
        }

        private void Fail(int code, string description)
        {
            IsError = true;
            ErrCode = code;
            ErrDesc = description;
        }

        public bool Disconnect() => NotConnected<bool>();

        /// <summary>
        /// There is never a call in progress to end.
        /// </summary>
        public bool Abort() => false;
    }
}
