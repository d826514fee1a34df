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
        public string ServerResponse { get; private set; } = "";
        public bool Busy { get; private set; }
        public bool Connected { get; private set; }

        /// <summary>
        /// Checks the licence key before any server is contacted. No key is issued for the
        /// stand-in, so every key is refused and the session stays closed.
        /// </summary>
        protected bool OpenSession()
        {
            Busy = true;
            Succeed();
            Fail(LicenseErrorCode, "The licence key is not valid");
            Busy = false;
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

        protected void Succeed()
        {
            IsError = false;
            ErrCode = 0;
            ErrDesc = "";
        }

        protected bool Fail(int code, string description)
        {
            IsError = true;
            ErrCode = code;
            ErrDesc = description;
            return false;
        }

        public bool Disconnect()
        {
            Succeed();
            bool wasConnected = Connected;
            Connected = false;
            return wasConnected || NotConnected<bool>();
        }

        /// <summary>
        /// Ends the call in progress by closing the session; true when one was running.
        /// </summary>
        public bool Abort()
        {
            if (!Busy)
                return false;
            Connected = false;
            return true;
        }
    }
}
