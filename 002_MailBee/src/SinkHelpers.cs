/*
 * Connects COM event interfaces for POP3, SMTP and IMAP4 to .NET delegates. Each of the three sink
 * classes implements one event interface. Each event method checks its matching public delegate
 * field and, if one is set, invokes it with the same arguments. When the field is null the event
 * is silently ignored. The cancel flags are passed by ref, so a handler's answer goes back to
 * whoever raised the event.
 */
using System.Runtime.InteropServices;
namespace MailBee
{
    /// <summary>
    /// With ClassInterfaceType.None, COM sees this class only through the interfaces it implements,
    /// here _IPOP3Events, and no class interface is generated for it.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class _IPOP3Events_SinkHelper : _IPOP3Events
    {
        /// <summary>
        /// Being internal, only code in this assembly can create a sink. The assignments set the
        /// same zero and null values the fields would get by default.
        /// </summary>
        internal _IPOP3Events_SinkHelper()
        {
            m_dwCookie = 0;
            m_OnMessageCompleteDelegate = null;
            m_OnReceiveCompleteDelegate = null;
            m_OnReceiveProgressDelegate = null;
            m_OnReceiveStartDelegate = null;
        }
        /// <summary>
        /// Starts at zero and is not read or changed by any method here. Because it is public, code
        /// outside the class can store and read a value in it.
        /// </summary>
        public int m_dwCookie;
        /// <summary>
        /// If a handler sets cancel to true, the caller sees true through the ref parameter. With
        /// no delegate assigned, cancel keeps the value the caller passed, for example false stays
        /// false.
        /// </summary>
        public void OnMessageComplete(int messageIndex, ref bool cancel)
        {
            if (m_OnMessageCompleteDelegate != null)
            {
                m_OnMessageCompleteDelegate.Invoke(messageIndex, ref cancel);
                return;
            }
        }
        /// <summary>
        /// If several handlers are combined into this delegate, they run in order. Each one sees
        /// the cancel value left by the one before, so the last write is the one the caller gets.
        /// </summary>
        public _IPOP3Events_OnMessageCompleteEventHandler m_OnMessageCompleteDelegate;
        public void OnReceiveComplete(int messageCount, ref bool cancel)
        {
            if (m_OnReceiveCompleteDelegate != null)
            {
                m_OnReceiveCompleteDelegate.Invoke(messageCount, ref cancel);
                return;
            }
        }
        public _IPOP3Events_OnReceiveCompleteEventHandler m_OnReceiveCompleteDelegate;
        public void OnReceiveProgress(int bytesReceived, int totalBytes, ref bool cancel)
        {
            if (m_OnReceiveProgressDelegate != null)
            {
                m_OnReceiveProgressDelegate.Invoke(bytesReceived, totalBytes, ref cancel);
                return;
            }
        }
        public _IPOP3Events_OnReceiveProgressEventHandler m_OnReceiveProgressDelegate;
        public void OnReceiveStart(int messageIndex, ref bool cancel)
        {
            if (m_OnReceiveStartDelegate != null)
            {
                m_OnReceiveStartDelegate.Invoke(messageIndex, ref cancel);
                return;
            }
        }
        public _IPOP3Events_OnReceiveStartEventHandler m_OnReceiveStartDelegate;
    }
    /// <summary>
    /// Follows the same forwarding pattern as the POP3 sink, with six SMTP events in place of four.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class _ISMTPEvents_SinkHelper : _ISMTPEvents
    {
        internal _ISMTPEvents_SinkHelper()
        {
            m_dwCookie = 0;
            m_OnReceiveDataDelegate = null;
            m_OnSendDataDelegate = null;
            m_OnSendCompleteDelegate = null;
            m_OnSendProgressDelegate = null;
            m_OnSendStartDelegate = null;
            m_OnMessageReadyDelegate = null;
        }
        public int m_dwCookie;
        public void OnReceiveData(int bytesReceived, int totalBytes, ref bool cancel)
        {
            if (m_OnReceiveDataDelegate != null)
            {
                m_OnReceiveDataDelegate.Invoke(bytesReceived, totalBytes, ref cancel);
                return;
            }
        }
        public _ISMTPEvents_OnReceiveDataEventHandler m_OnReceiveDataDelegate;
        public void OnSendData(int bytesSent, int totalBytes, ref bool cancel)
        {
            if (m_OnSendDataDelegate != null)
            {
                m_OnSendDataDelegate.Invoke(bytesSent, totalBytes, ref cancel);
                return;
            }
        }
        public _ISMTPEvents_OnSendDataEventHandler m_OnSendDataDelegate;
        /// <summary>
        /// The only event in this file without a cancel parameter, so nothing flows back to the
        /// caller.
        /// </summary>
        public void OnSendComplete(bool success)
        {
            if (m_OnSendCompleteDelegate != null)
            {
                m_OnSendCompleteDelegate.Invoke(success);
                return;
            }
        }
        public _ISMTPEvents_OnSendCompleteEventHandler m_OnSendCompleteDelegate;
        public void OnSendProgress(int bytesSent, ref bool cancel)
        {
            if (m_OnSendProgressDelegate != null)
            {
                m_OnSendProgressDelegate.Invoke(bytesSent, ref cancel);
                return;
            }
        }
        public _ISMTPEvents_OnSendProgressEventHandler m_OnSendProgressDelegate;
        /// <summary>
        /// Takes only the cancel flag, so a handler can stop the send but gets no byte counts.
        /// </summary>
        public void OnSendStart(ref bool cancel)
        {
            if (m_OnSendStartDelegate != null)
            {
                m_OnSendStartDelegate.Invoke(ref cancel);
                return;
            }
        }
        public _ISMTPEvents_OnSendStartEventHandler m_OnSendStartDelegate;
        public void OnMessageReady(ref bool cancel)
        {
            if (m_OnMessageReadyDelegate != null)
            {
                m_OnMessageReadyDelegate.Invoke(ref cancel);
                return;
            }
        }
        public _ISMTPEvents_OnMessageReadyEventHandler m_OnMessageReadyDelegate;
    }
    /// <summary>
    /// Follows the same pattern again for three IMAP4 events.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class _IIMAP4Events_SinkHelper : _IIMAP4Events
    {
        internal _IIMAP4Events_SinkHelper()
        {
            m_dwCookie = 0;
            m_OnAlertDelegate = null;
            m_OnStatusChangeDelegate = null;
            m_OnReceiveDataDelegate = null;
        }
        public int m_dwCookie;
        /// <summary>
        /// The message string goes to the handler exactly as the caller passed it, with no check
        /// for null or empty.
        /// </summary>
        public void OnAlert(string message, ref bool cancel)
        {
            if (m_OnAlertDelegate != null)
            {
                m_OnAlertDelegate.Invoke(message, ref cancel);
                return;
            }
        }
        public _IIMAP4Events_OnAlertEventHandler m_OnAlertDelegate;
        /// <summary>
        /// The three counts are forwarded unchanged and in the same order, so a handler must use
        /// that parameter order to tell total, recent and unseen apart.
        /// </summary>
        public void OnStatusChange(int totalCount, int recentCount, int unseenCount, ref bool cancel)
        {
            if (m_OnStatusChangeDelegate != null)
            {
                m_OnStatusChangeDelegate.Invoke(totalCount, recentCount, unseenCount, ref cancel);
                return;
            }
        }
        public _IIMAP4Events_OnStatusChangeEventHandler m_OnStatusChangeDelegate;
        public void OnReceiveData(int bytesReceived, ref bool cancel)
        {
            if (m_OnReceiveDataDelegate != null)
            {
                m_OnReceiveDataDelegate.Invoke(bytesReceived, ref cancel);
                return;
            }
        }
        public _IIMAP4Events_OnReceiveDataEventHandler m_OnReceiveDataDelegate;
    }
}
