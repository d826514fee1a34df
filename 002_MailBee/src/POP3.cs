/*
 * Declares the download client as COM sees it. IPOP3 holds the dual interface with its DispIds and
 * vtable order, and POP3 adds the events of _IPOP3Events_Event under the same GUID, so one object
 * serves both calls and event subscriptions. Methods report through bool results alongside the
 * error properties IsError, ErrCode and ErrDesc.
 */
namespace MailBee
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// COM interface of the mailbox download client, with the members the demos call. Messages
    /// are numbered from 1 to MessageCount.
    /// </summary>
    [ComImport, Guid("0A53E100-A309-49F4-8EC2-4ECB9DF686AB"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface IPOP3
    {
        /// <summary>
        /// Connect takes no arguments, so ServerName, UserName and Password must be set before it
        /// is called.
        /// </summary>
        [DispId(1)]
        bool Connect();
        [DispId(2)]
        bool Disconnect();
        [DispId(3)]
        [return: MarshalAs(UnmanagedType.Interface)]
        Messages RetrieveMessages();
        [DispId(4)]
        [return: MarshalAs(UnmanagedType.Interface)]
        Messages RetrieveHeaders();
        /// <summary>
        /// Fetches one message by its number, where RetrieveMessages and RetrieveHeaders give a
        /// Messages collection.
        /// </summary>
        [DispId(5)]
        [return: MarshalAs(UnmanagedType.Interface)]
        Message RetrieveSingleMessage([In] int Index);
        [DispId(6)]
        bool Abort();
        [DispId(7)]
        string LicenseKey { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }
        [DispId(8)]
        bool EnableEvents { get; [param: In] set; }
        [DispId(9)]
        string ServerName { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }
        [DispId(10)]
        string UserName { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }
        [DispId(11)]
        string Password { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }
        [DispId(12)]
        int MessageCount { get; }
        /// <summary>
        /// IsError, ErrCode and ErrDesc have no setters, so only the component can change them.
        /// </summary>
        [DispId(13)]
        bool IsError { get; }
        [DispId(14)]
        int ErrCode { get; }
        [DispId(15)]
        string ErrDesc { [return: MarshalAs(UnmanagedType.BStr)] get; }
        [DispId(16)]
        string ServerResponse { [return: MarshalAs(UnmanagedType.BStr)] get; }
        [DispId(17)]
        bool Busy { get; }
        [DispId(18)]
        bool Connected { get; }
    }

    /// <summary>
    /// The client with its _IPOP3Events events; the type that WithEvents fields are declared as.
    /// </summary>
    [ComImport, Guid("0A53E100-A309-49F4-8EC2-4ECB9DF686AB")]
    public interface POP3 : IPOP3, _IPOP3Events_Event
    {
    }
}
