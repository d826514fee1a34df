namespace MailBee
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// Coclass interface of the folder client: IIMAP4 with the events of _IIMAP4Events. It has
    /// the IID of IIMAP4, and CoClass names IMAP4Class as the class that "new IMAP4" creates.
    /// </summary>
    [ComImport, Guid("47D7E9AA-7185-4585-88EF-E7E5B3EADEB3"), CoClass(typeof(IMAP4Class))]
    public interface IMAP4 : IIMAP4, _IIMAP4Events_Event
    {
    }
}
