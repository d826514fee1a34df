/*
 * Binds a native COM class to a managed type. Constructing it with new activates the native object
 * registered under the GUID and hands back a runtime-callable wrapper. Every method and property
 * is virtual extern with a body the runtime supplies, so calls go to the native object and never
 * run managed code. The members mirror IIMAP4's signatures and DispIds one for one. The three
 * events come in through the source interface, so handlers added in .NET receive calls that the
 * native object raises.
 */
namespace MailBee
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.CustomMarshalers;
    
    /// <summary>
    /// Creatable COM class. ClassInterfaceType.None means no class interface is generated, so calls go
    /// through IIMAP4 and IMAP4. ComSourceInterfaces wires _IIMAP4Events so native events surface
    /// as .NET events. The GUID must match the registered native class or activation fails.
    /// </summary>
    [ComImport, ComSourceInterfaces("MailBee._IIMAP4Events\0\0"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("20E97D5E-5127-4874-87C9-D60B3F7D3BB0")]
    public class IMAP4Class : IIMAP4, IMAP4, _IIMAP4Events_Event
    {
        /// <summary>
        /// These defaults are separate from IIMAP4's. The same Connect() call therefore compiles to
        /// whichever set belongs to the variable's declared type, and keeping the two sets
        /// identical keeps the calls identical.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(1)]
        public virtual extern bool Connect([In, MarshalAs(UnmanagedType.BStr)] string ServerName = "", [In] int PortNumber = 0, [In, MarshalAs(UnmanagedType.BStr)] string UserName = "", [In, MarshalAs(UnmanagedType.BStr)] string Password = "");
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool Disconnect();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(7)]
        public virtual extern bool SelectMailbox([In, MarshalAs(UnmanagedType.BStr)] string MailboxName);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(8)]
        public virtual extern bool ExamineMailbox([In, MarshalAs(UnmanagedType.BStr)] string MailboxName);
        /// <summary>
        /// Across members DispId and MethodImpl appear in either order; the order of attributes has
        /// no effect.
        /// </summary>
        [DispId(9), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string SendCommand([In, MarshalAs(UnmanagedType.BStr)] string Command);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(13)]
        public virtual extern bool ClearLog();
        /// <summary>
        /// The three optional parameters trail the required First, Last and AsUID, as C# requires.
        /// A call that passes only those three sends false, false and 0 for the rest.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x11)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern Envelopes RetrieveEnvelopesEx([In] int First, [In] int Last, [In] bool AsUID, [In] bool AlsoGetBodyStructure = false, [In] bool AlsoGetMessagePreview = false, [In] int BodyPreviewSize = 0);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x12)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern Message RetrieveSingleMessageHeaders([In] int Index, [In] bool AsUID, [In] int BodyPreviewSize = 0);
        /// <summary>
        /// The returned Message is a wrapped COM pointer. Its native reference is released when the
        /// wrapper is finalized, or earlier through Marshal.ReleaseComObject when the lifetime must
        /// be controlled.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x13)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern Message RetrieveSingleMessage([In] int Index, [In] bool AsUID);
        /// <summary>
        /// Search(true) on an IMAP4Class variable sends Condition "ALL" and Charset "" from this
        /// line, while on an IIMAP4 variable it sends them from the interface. Both currently
        /// produce the same call, and editing only one of them would split the behaviour.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(20)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object Search([In] bool AsUID, [In, MarshalAs(UnmanagedType.BStr)] string Condition = "ALL", [In, MarshalAs(UnmanagedType.BStr)] string Charset = "");
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x17)]
        public virtual extern int RetrieveTotalSize();
        [DispId(0x18), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern Mailboxes RetrieveMailboxes([In] bool SubscribedOnly = false);
        [DispId(0x19), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool DeleteMessages([In] int First, [In] int Last, [In] bool AsUID);
        [DispId(0x1a), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool Expunge();
        [DispId(0x1b), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool ExpungeAndClose();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x1c)]
        public virtual extern bool Subscribe([In, MarshalAs(UnmanagedType.BStr)] string MailboxName);
        [DispId(0x1d), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool Unsubscribe([In, MarshalAs(UnmanagedType.BStr)] string MailboxName);
        [DispId(30), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool Ping();
        [DispId(0x1f), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool CreateMailbox([In, MarshalAs(UnmanagedType.BStr)] string MailboxName);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x20)]
        public virtual extern bool DeleteMailbox([In, MarshalAs(UnmanagedType.BStr)] string MailboxName);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x21)]
        public virtual extern bool RenameMailbox([In, MarshalAs(UnmanagedType.BStr)] string OldName, [In, MarshalAs(UnmanagedType.BStr)] string NewName);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x22)]
        public virtual extern bool CopyMessages([In, MarshalAs(UnmanagedType.BStr)] string MailboxName, [In] int First, [In] int Last, [In] bool AsUID);
        /// <summary>
        /// Takes the same First, Last and AsUID triple as RetrieveEnvelopesEx but has none of its
        /// optional parameters.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x2c)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern Envelopes RetrieveEnvelopes([In] int First, [In] int Last, [In] bool AsUID);
        [DispId(0x2e), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern int RetrieveMessagesSize([In] int First, [In] int Last, [In] bool AsUID);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x30)]
        public virtual extern bool Abort();
        /// <summary>
        /// Message here is a string parameter; it hides the Message type only within this
        /// signature.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(50)]
        public virtual extern bool AppendMessage([In, MarshalAs(UnmanagedType.BStr)] string MailboxName, [In, MarshalAs(UnmanagedType.BStr)] string Message, [In, MarshalAs(UnmanagedType.BStr)] string Date = "", [In] int Flags = 0, [In] int Options = 0);
        [DispId(0x34), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool SetFlagsForMessage([In] int Index, [In] bool AsUID, [In] int Flags, [In] int Action);
        /// <summary>
        /// All three parameters are optional. RetrieveMailboxesEx() therefore sends "", false and
        /// false, which are the same default values as IIMAP4 declares.
        /// </summary>
        [DispId(0x36), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern Mailboxes RetrieveMailboxesEx([In, MarshalAs(UnmanagedType.BStr)] string RootMailboxName = "", [In] bool SubscribedOnly = false, [In] bool OneLevelOnly = false);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x38)]
        public virtual extern int GetMailboxQuota([In, MarshalAs(UnmanagedType.BStr)] string MailboxName);
        /// <summary>
        /// The same properties and DispIds as IIMAP4.
        /// </summary>
        [DispId(3)]
        public virtual extern string LicenseKey { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: MarshalAs(UnmanagedType.BStr)] set; }
        /// <summary>
        /// Each accessor carries its own MethodImpl because the getter and setter are the methods
        /// the runtime fills in. The DispId on the property applies to both of them.
        /// </summary>
        [DispId(4)]
        public virtual extern bool EnableEvents { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] set; }
        [DispId(5)]
        public virtual extern string ServerName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: MarshalAs(UnmanagedType.BStr)] set; }
        [DispId(6)]
        public virtual extern string UserName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: MarshalAs(UnmanagedType.BStr)] set; }
        [DispId(10)]
        public virtual extern string Password { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: MarshalAs(UnmanagedType.BStr)] set; }
        /// <summary>
        /// Read-only, like IIMAP4's version, so it has only a getter.
        /// </summary>
        [DispId(11)]
        public virtual extern bool IsError { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; }
        [DispId(12)]
        public virtual extern int ErrCode { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; }
        [DispId(14)]
        public virtual extern string ErrDesc { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }
        [DispId(15)]
        public virtual extern string ServerResponse { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }
        [DispId(16)]
        public virtual extern bool Busy { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; }
        [DispId(21)]
        public virtual extern bool Connected { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; }
        /// <summary>
        /// MessageCount has only a getter, so callers cannot set it.
        /// </summary>
        [DispId(22)]
        public virtual extern int MessageCount { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; }
        /// <summary>
        /// Events of _IIMAP4Events, surfaced through the provider that _IIMAP4Events_Event names.
        /// </summary>
        public virtual extern event _IIMAP4Events_OnAlertEventHandler OnAlert;
        /// <summary>
        /// Adding or removing a handler on these extern events is routed by the runtime to the
        /// event provider. This class holds no delegate field for them.
        /// </summary>
        public virtual extern event _IIMAP4Events_OnStatusChangeEventHandler OnStatusChange;
        /// <summary>
        /// Declared with the same extern form as OnAlert and OnStatusChange, so handlers are added
        /// and removed in the same way.
        /// </summary>
        public virtual extern event _IIMAP4Events_OnReceiveDataEventHandler OnReceiveData;
    }
}
