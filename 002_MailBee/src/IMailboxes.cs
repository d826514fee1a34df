namespace MailBee
{
    using System;
    using System.Collections;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.CustomMarshalers;
    
    /// <summary>
    /// Collection interface for folders. DispId -4 below is the standard COM NewEnum ID, which lets
    /// foreach enumerate the collection.
    /// </summary>
    [Guid("421726B2-AD73-40BE-8F94-0143F451198E"), ComImport, TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface IMailboxes : IEnumerable
    {
        /// <summary>
        /// The custom marshaler turns the native IEnumVARIANT into an IEnumerator. FNonBrowsable
        /// hides the member from type browsers.
        /// </summary>
        [TypeLibFunc(TypeLibFuncFlags.FNonBrowsable), DispId(-4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=1.0.5000.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        new IEnumerator GetEnumerator();
    }
}
