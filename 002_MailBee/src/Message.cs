/*
 * Declares the COM interfaces of the data the clients hand out: a message with its headers, bodies
 * and attachments, IMAP4 envelopes with a tree of body parts, and the collections that hold them.
 * All of them are dual, so each member is reached by vtable slot in declaration order as well as
 * by DispId, and neither the order of members nor a DispId can change without breaking calls into
 * the component. IPOP3's retrieve methods give Messages, which is indexed from 1 up to Count.
 * Attachments and BodyPartStructures can instead be walked with foreach through the enumerator
 * marshaller.
 */
namespace MailBee
{
    using System;
    using System.Collections;
    using System.Runtime.InteropServices;

    /// <summary>
    /// An e-mail message as the component hands it out or builds it for sending. BodyFormat 0 is
    /// plain text and 1 is HTML.
    /// </summary>
    [ComImport, Guid("E1A9DBF4-4B5D-4E2A-9672-9C9D908D8C65"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface Message
    {
        [DispId(1)]
        string FromAddr { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }
        [DispId(2)]
        string ToAddr { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }
        [DispId(3)]
        string Subject { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }
        /// <summary>
        /// The Date header as it stands in the message; GetDateFromString turns it into a date.
        /// </summary>
        [DispId(4)]
        string Date { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }
        [DispId(5)]
        string BodyText { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }
        [DispId(6)]
        string AltBodyText { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }
        [DispId(7)]
        int BodyFormat { get; [param: In] set; }
        /// <summary>
        /// This property is read-only: attachments are added one by one with AddAttachment, which
        /// takes a path, and removed all at once with RemoveAll. No member removes a single
        /// attachment.
        /// </summary>
        [DispId(8)]
        Attachments Attachments { [return: MarshalAs(UnmanagedType.Interface)] get; }
        /// <summary>
        /// Success is given as the bool result. The path goes to the component as a BSTR, and the
        /// file is read from it there.
        /// </summary>
        [DispId(9)]
        bool AddAttachment([In, MarshalAs(UnmanagedType.BStr)] string FilePath);
        /// <summary>
        /// Reads an RFC 2822 date such as "Tue, 01 Jan 2002 10:00:00 +0200". ToLocalTime True gives
        /// the machine's local time, False the time as written.
        /// </summary>
        [DispId(10)]
        DateTime GetDateFromString([In, MarshalAs(UnmanagedType.BStr)] string DateString, [In] bool ToLocalTime);
    }

    /// <summary>
    /// No GetEnumerator is declared, so a caller cannot use foreach over Messages and must loop the
    /// index from 1 to Count.
    /// </summary>
    [ComImport, Guid("9A343A1F-387A-4633-AA6C-6D0C73D25EE7"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface Messages
    {
        [DispId(1)]
        int Count { get; }
        /// <summary>
        /// Numbered from 1, like every collection of the component.
        /// </summary>
        [DispId(0)]
        Message this[[In] int Index] { [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    [ComImport, Guid("720ACD0E-5E4D-482D-A797-2AF85A7646B1"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface Attachment
    {
        [DispId(1)]
        string Filename { [return: MarshalAs(UnmanagedType.BStr)] get; }
        [DispId(2)]
        int Size { get; }
    }

    [ComImport, Guid("62314069-F2D3-41D5-B59D-66A22C4F5CBD"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface Attachments : IEnumerable
    {
        [DispId(1)]
        int Count { get; }
        /// <summary>
        /// DispId 0 is the default member, so late-bound callers reach an item by calling the
        /// collection itself, as in Attachments(1).
        /// </summary>
        [DispId(0)]
        Attachment this[[In] int Index] { [return: MarshalAs(UnmanagedType.Interface)] get; }
        [DispId(2)]
        void RemoveAll();
        /// <summary>
        /// DispId -4 is DISPID_NEWENUM. The component returns an IEnumVARIANT and the custom
        /// marshaler wraps it as an IEnumerator, which is what lets foreach work. The new modifier
        /// hides the IEnumerable method, so this marshalled one is the one that gets called.
        /// </summary>
        [TypeLibFunc(TypeLibFuncFlags.FNonBrowsable), DispId(-4)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=1.0.5000.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        new IEnumerator GetEnumerator();
    }

    /// <summary>
    /// The headers and, when asked for, the body structure of a message on an IMAP4 server.
    /// </summary>
    [ComImport, Guid("F0F7F283-3FF8-42C3-97A4-29DDE73EE6F0"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface Envelope
    {
        /// <summary>
        /// Unlike Message, every member here is read-only, so an envelope can be read but not built
        /// or changed.
        /// </summary>
        [DispId(1)]
        string FromAddr { [return: MarshalAs(UnmanagedType.BStr)] get; }
        [DispId(2)]
        string ToAddr { [return: MarshalAs(UnmanagedType.BStr)] get; }
        [DispId(3)]
        string Subject { [return: MarshalAs(UnmanagedType.BStr)] get; }
        [DispId(4)]
        string Date { [return: MarshalAs(UnmanagedType.BStr)] get; }
        /// <summary>
        /// This is the root of the part tree. A part with IsMultipart true keeps its children in
        /// SubParts, and each child may itself be multipart, so walking the whole tree takes
        /// recursion.
        /// </summary>
        [DispId(5)]
        BodyPartStructure BodyStructure { [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    [ComImport, Guid("A941A590-86F9-4BC7-831C-3137EF1C8067"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface Envelopes
    {
        [DispId(1)]
        int Count { get; }
        [DispId(0)]
        Envelope this[[In] int Index] { [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    [ComImport, Guid("BC2EF0FA-6AC3-4B0A-8CAD-66EE7E0235A3"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface BodyPartStructure
    {
        [DispId(1)]
        bool IsMultipart { get; }
        [DispId(2)]
        BodyPartStructures SubParts { [return: MarshalAs(UnmanagedType.Interface)] get; }
        [DispId(3)]
        string Disposition { [return: MarshalAs(UnmanagedType.BStr)] get; }
        [DispId(4)]
        string Filename { [return: MarshalAs(UnmanagedType.BStr)] get; }
        [DispId(5)]
        string ContentCommonType { [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    /// <summary>
    /// Only an enumerator is declared, with no Count or indexer, so the parts can only be visited
    /// in order with foreach.
    /// </summary>
    [ComImport, Guid("7298D32F-CAFB-4AD5-8D64-65CB35B68F44"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface BodyPartStructures : IEnumerable
    {
        [TypeLibFunc(TypeLibFuncFlags.FNonBrowsable), DispId(-4)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=1.0.5000.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        new IEnumerator GetEnumerator();
    }

    /// <summary>
    /// The folder list IIMAP4 returns, reached through IMailboxes.
    /// </summary>
    [ComImport, Guid("421726B2-AD73-40BE-8F94-0143F451198E")]
    public interface Mailboxes : IMailboxes
    {
    }
}
