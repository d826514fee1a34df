/*
 * Lets .NET code call a native COM client with no managed implementation behind it: each member is
 * a stub whose body the runtime supplies, which marshals the arguments and forwards the call to
 * the native object. Strings cross as BSTRs, and results come back as interface pointers, VARIANTs
 * or plain ints and bools. Early-bound callers reach members by vtable slot, which follows
 * declaration order after the seven IUnknown and IDispatch slots; late-bound callers use the
 * DispIds instead. IMAP4Class repeats every member here with the same signature and ID, so the two
 * declarations have to change together.
 */
namespace MailBee
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.CustomMarshalers;
    
    /// <summary>
    /// COM interface for the folder client. TypeLibType marks it dual and dispatchable, so
    /// late-bound callers reach members by the DispId values below. Those IDs must keep matching
    /// the native type library or calls land on the wrong member.
    /// </summary>
    [ComImport, Guid("47D7E9AA-7185-4585-88EF-E7E5B3EADEB3"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface IIMAP4
    {
        /// <summary>
        /// C# copies optional defaults into each caller's call site at compile time, taking them
        /// from the type the call is compiled against. A call through an IIMAP4 variable therefore
        /// uses these four values, and editing one of them only affects callers that are
        /// recompiled.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(1)]
        bool Connect([In, MarshalAs(UnmanagedType.BStr)] string ServerName = "", [In] int PortNumber = 0, [In, MarshalAs(UnmanagedType.BStr)] string UserName = "", [In, MarshalAs(UnmanagedType.BStr)] string Password = "");
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(2)]
        bool Disconnect();
        [DispId(7), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool SelectMailbox([In, MarshalAs(UnmanagedType.BStr)] string MailboxName);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(8)]
        bool ExamineMailbox([In, MarshalAs(UnmanagedType.BStr)] string MailboxName);
        /// <summary>
        /// The command goes out as a BSTR. The reply comes back as a BSTR that the marshaler turns
        /// into a managed string and then frees, so callers never handle the native buffer.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(9)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string SendCommand([In, MarshalAs(UnmanagedType.BStr)] string Command);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(13)]
        bool ClearLog();
        /// <summary>
        /// 0x11 is 17. The IDs in this file mix hex and decimal, so compare them as numbers when
        /// checking for clashes: 0x11, 0x12 and 0x13 (17 to 19) run straight into Search's 20. The
        /// result is a COM interface pointer wrapped as an Envelopes object.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x11)]
        [return: MarshalAs(UnmanagedType.Interface)]
        Envelopes RetrieveEnvelopesEx([In] int First, [In] int Last, [In] bool AsUID, [In] bool AlsoGetBodyStructure = false, [In] bool AlsoGetMessagePreview = false, [In] int BodyPreviewSize = 0);
        [DispId(0x12), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        Message RetrieveSingleMessageHeaders([In] int Index, [In] bool AsUID, [In] int BodyPreviewSize = 0);
        [DispId(0x13), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        Message RetrieveSingleMessage([In] int Index, [In] bool AsUID);
        /// <summary>
        /// UnmanagedType.Struct on an object return means a VARIANT. The runtime converts it to the
        /// managed type that matches the variant's type, so callers must test or cast the result
        /// rather than assume a single type.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(20)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object Search([In] bool AsUID, [In, MarshalAs(UnmanagedType.BStr)] string Condition = "ALL", [In, MarshalAs(UnmanagedType.BStr)] string Charset = "");
        /// <summary>
        /// 0x17 is 23 and 0x18 is 24. Together with Connected (21) and MessageCount (22), the IDs
        /// from 20 to 24 are all taken, so a new member needs a number not already used in this
        /// list.
        /// </summary>
        [DispId(0x17), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        int RetrieveTotalSize();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x18)]
        [return: MarshalAs(UnmanagedType.Interface)]
        Mailboxes RetrieveMailboxes([In] bool SubscribedOnly = false);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x19)]
        bool DeleteMessages([In] int First, [In] int Last, [In] bool AsUID);
        [DispId(0x1a), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Expunge();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x1b)]
        bool ExpungeAndClose();
        [DispId(0x1c), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Subscribe([In, MarshalAs(UnmanagedType.BStr)] string MailboxName);
        [DispId(0x1d), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Unsubscribe([In, MarshalAs(UnmanagedType.BStr)] string MailboxName);
        /// <summary>
        /// 30 is decimal here, falling between 0x1d (29) and 0x1f (31).
        /// </summary>
        [DispId(30), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Ping();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x1f)]
        bool CreateMailbox([In, MarshalAs(UnmanagedType.BStr)] string MailboxName);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x20)]
        bool DeleteMailbox([In, MarshalAs(UnmanagedType.BStr)] string MailboxName);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x21)]
        bool RenameMailbox([In, MarshalAs(UnmanagedType.BStr)] string OldName, [In, MarshalAs(UnmanagedType.BStr)] string NewName);
        [DispId(0x22), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool CopyMessages([In, MarshalAs(UnmanagedType.BStr)] string MailboxName, [In] int First, [In] int Last, [In] bool AsUID);
        /// <summary>
        /// 0x2c is 44 and 0x2e is 46, and no member here uses 45. The vtable slot still comes from
        /// position in the file, not from the ID, so this method's slot follows CopyMessages
        /// whatever its number.
        /// </summary>
        [DispId(0x2c), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        Envelopes RetrieveEnvelopes([In] int First, [In] int Last, [In] bool AsUID);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x2e)]
        int RetrieveMessagesSize([In] int First, [In] int Last, [In] bool AsUID);
        [DispId(0x30), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Abort();
        /// <summary>
        /// Flags and Options are plain ints passed through unchanged. The parameter named Message
        /// is a string and only hides the Message type inside this signature.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(50)]
        bool AppendMessage([In, MarshalAs(UnmanagedType.BStr)] string MailboxName, [In, MarshalAs(UnmanagedType.BStr)] string Message, [In, MarshalAs(UnmanagedType.BStr)] string Date = "", [In] int Flags = 0, [In] int Options = 0);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x34)]
        bool SetFlagsForMessage([In] int Index, [In] bool AsUID, [In] int Flags, [In] int Action);
        [DispId(0x36), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        Mailboxes RetrieveMailboxesEx([In, MarshalAs(UnmanagedType.BStr)] string RootMailboxName = "", [In] bool SubscribedOnly = false, [In] bool OneLevelOnly = false);
        /// <summary>
        /// 0x38 is 56, the highest ID any member in this file uses.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x38)]
        int GetMailboxQuota([In, MarshalAs(UnmanagedType.BStr)] string MailboxName);
        /// <summary>
        /// Properties of the client. Each DispId is one that no method above uses; IMAP4Class
        /// declares the same list with the same IDs.
        /// </summary>
        [DispId(3)]
        string LicenseKey { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: MarshalAs(UnmanagedType.BStr)] set; }
        /// <summary>
        /// A read-write property takes two vtable slots, getter then setter, at the position where
        /// it is declared. Because the properties come after every method, reordering or inserting
        /// members anywhere shifts them.
        /// </summary>
        [DispId(4)]
        bool EnableEvents { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] set; }
        [DispId(5)]
        string ServerName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: MarshalAs(UnmanagedType.BStr)] set; }
        [DispId(6)]
        string UserName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: MarshalAs(UnmanagedType.BStr)] set; }
        [DispId(10)]
        string Password { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: MarshalAs(UnmanagedType.BStr)] set; }
        /// <summary>
        /// Only a getter is declared, so this property takes a single slot and C# rejects any
        /// assignment to it.
        /// </summary>
        [DispId(11)]
        bool IsError { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; }
        [DispId(12)]
        int ErrCode { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; }
        [DispId(14)]
        string ErrDesc { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }
        [DispId(15)]
        string ServerResponse { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }
        [DispId(16)]
        bool Busy { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; }
        [DispId(21)]
        bool Connected { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; }
        /// <summary>
        /// DispId 22 is numerically below RetrieveTotalSize's 23 but is declared last. That is
        /// harmless for late binding, which looks IDs up, but the position still fixes the
        /// early-bound slot.
        /// </summary>
        [DispId(22)]
        int MessageCount { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; }
    }
}
