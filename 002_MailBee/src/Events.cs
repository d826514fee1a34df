/*
 * Declares the event contract of the three mail clients. For each of POP3, SMTP and IMAP4 there is
 * a dispatch-only source interface that the component calls by DispId, one delegate per event with
 * the same parameters, and an _Event interface of .NET events typed by those delegates. A
 * subscription to one of these events on the COM object goes to the provider named in
 * ComEventInterface, and the sinks it advises receive the component's calls. Every ref cancel
 * parameter is in and out, so the value a handler leaves there is passed back to the component.
 */
namespace MailBee
{
    using System;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Outgoing (source) interfaces of the component. Their IIDs are the ones the event providers
    /// look their connection points up by; the sink helpers implement them.
    /// </summary>
    [ComImport, Guid("7A77B8D8-0C2C-4539-8F87-9FA2A4C3835C"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public interface _IPOP3Events
    {
        /// <summary>
        /// These are dispinterfaces, so they are reached only through IDispatch::Invoke with the
        /// DispId. The numbers must therefore match the component's type library, while the order
        /// of declarations does not matter here, unlike on the dual interfaces.
        /// </summary>
        [DispId(1)] void OnMessageComplete([In] int messageIndex, [In, Out] ref bool cancel);
        [DispId(2)] void OnReceiveComplete([In] int messageCount, [In, Out] ref bool cancel);
        [DispId(3)] void OnReceiveProgress([In] int bytesReceived, [In] int totalBytes, [In, Out] ref bool cancel);
        [DispId(4)] void OnReceiveStart([In] int messageIndex, [In, Out] ref bool cancel);
    }

    [ComImport, Guid("4CEFF81B-2B0F-4E6A-B753-48E23482F0FE"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public interface _ISMTPEvents
    {
        [DispId(1)] void OnReceiveData([In] int bytesReceived, [In] int totalBytes, [In, Out] ref bool cancel);
        [DispId(2)] void OnSendData([In] int bytesSent, [In] int totalBytes, [In, Out] ref bool cancel);
        /// <summary>
        /// This is the one event without a cancel parameter, so its handler has nothing to send
        /// back; success is only passed in.
        /// </summary>
        [DispId(3)] void OnSendComplete([In] bool success);
        [DispId(4)] void OnSendProgress([In] int bytesSent, [In, Out] ref bool cancel);
        [DispId(5)] void OnSendStart([In, Out] ref bool cancel);
        [DispId(6)] void OnMessageReady([In, Out] ref bool cancel);
    }

    [ComImport, Guid("1829A8BB-BFC1-40B5-9813-47AA2BAEAC4F"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public interface _IIMAP4Events
    {
        /// <summary>
        /// The message arrives as a BSTR and is marshalled to a .NET string before the handler sees
        /// it.
        /// </summary>
        [DispId(1)] void OnAlert([In, MarshalAs(UnmanagedType.BStr)] string message, [In, Out] ref bool cancel);
        [DispId(2)] void OnStatusChange([In] int totalCount, [In] int recentCount, [In] int unseenCount, [In, Out] ref bool cancel);
        /// <summary>
        /// Unlike the SMTP event of the same name, this one has no totalBytes, so the two delegates
        /// differ and one handler method cannot serve both.
        /// </summary>
        [DispId(3)] void OnReceiveData([In] int bytesReceived, [In, Out] ref bool cancel);
    }

    /// <summary>
    /// Each delegate repeats its interface method's parameters without the marshalling attributes.
    /// A handler that leaves cancel untouched passes back the value it was given.
    /// </summary>
    public delegate void _IPOP3Events_OnMessageCompleteEventHandler(int messageIndex, ref bool cancel);
    public delegate void _IPOP3Events_OnReceiveCompleteEventHandler(int messageCount, ref bool cancel);
    public delegate void _IPOP3Events_OnReceiveProgressEventHandler(int bytesReceived, int totalBytes, ref bool cancel);
    public delegate void _IPOP3Events_OnReceiveStartEventHandler(int messageIndex, ref bool cancel);

    public delegate void _ISMTPEvents_OnReceiveDataEventHandler(int bytesReceived, int totalBytes, ref bool cancel);
    public delegate void _ISMTPEvents_OnSendDataEventHandler(int bytesSent, int totalBytes, ref bool cancel);
    public delegate void _ISMTPEvents_OnSendCompleteEventHandler(bool success);
    public delegate void _ISMTPEvents_OnSendProgressEventHandler(int bytesSent, ref bool cancel);
    public delegate void _ISMTPEvents_OnSendStartEventHandler(ref bool cancel);
    public delegate void _ISMTPEvents_OnMessageReadyEventHandler(ref bool cancel);

    public delegate void _IIMAP4Events_OnAlertEventHandler(string message, ref bool cancel);
    public delegate void _IIMAP4Events_OnStatusChangeEventHandler(int totalCount, int recentCount, int unseenCount, ref bool cancel);
    public delegate void _IIMAP4Events_OnReceiveDataEventHandler(int bytesReceived, ref bool cancel);

    /// <summary>
    /// The .NET events of each source interface; the runtime hands subscriptions on a COM object to
    /// the provider that ComEventInterface names.
    /// </summary>
    [ComEventInterface(typeof(_IPOP3Events), typeof(_IPOP3Events_EventProvider)), ComVisible(false), TypeLibType(TypeLibTypeFlags.FHidden)]
    public interface _IPOP3Events_Event
    {
        /// <summary>
        /// Event name, delegate and source method belong together per event. Adding an event here
        /// also needs a matching method with its own DispId in _IPOP3Events and a delegate with the
        /// same parameters.
        /// </summary>
        event _IPOP3Events_OnMessageCompleteEventHandler OnMessageComplete;
        event _IPOP3Events_OnReceiveCompleteEventHandler OnReceiveComplete;
        event _IPOP3Events_OnReceiveProgressEventHandler OnReceiveProgress;
        event _IPOP3Events_OnReceiveStartEventHandler OnReceiveStart;
    }

    [ComEventInterface(typeof(_ISMTPEvents), typeof(_ISMTPEvents_EventProvider)), ComVisible(false), TypeLibType(TypeLibTypeFlags.FHidden)]
    public interface _ISMTPEvents_Event
    {
        event _ISMTPEvents_OnReceiveDataEventHandler OnReceiveData;
        event _ISMTPEvents_OnSendDataEventHandler OnSendData;
        event _ISMTPEvents_OnSendCompleteEventHandler OnSendComplete;
        event _ISMTPEvents_OnSendProgressEventHandler OnSendProgress;
        event _ISMTPEvents_OnSendStartEventHandler OnSendStart;
        event _ISMTPEvents_OnMessageReadyEventHandler OnMessageReady;
    }

    /// <summary>
    /// ComVisible false keeps these event interfaces out of COM's view; they serve .NET callers
    /// only.
    /// </summary>
    [ComEventInterface(typeof(_IIMAP4Events), typeof(_IIMAP4Events_EventProvider)), ComVisible(false), TypeLibType(TypeLibTypeFlags.FHidden)]
    public interface _IIMAP4Events_Event
    {
        event _IIMAP4Events_OnAlertEventHandler OnAlert;
        event _IIMAP4Events_OnStatusChangeEventHandler OnStatusChange;
        event _IIMAP4Events_OnReceiveDataEventHandler OnReceiveData;
    }
}
