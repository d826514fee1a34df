namespace MailBee
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// Joins the provider's add_/remove_ methods to the events of _IIMAP4Events_Event, and holds
    /// the cleanup that Dispose runs.
    /// </summary>
    internal sealed partial class _IIMAP4Events_EventProvider
    {
        event _IIMAP4Events_OnAlertEventHandler _IIMAP4Events_Event.OnAlert
        {
            add { add_OnAlert(value); }
            remove { remove_OnAlert(value); }
        }

        event _IIMAP4Events_OnStatusChangeEventHandler _IIMAP4Events_Event.OnStatusChange
        {
            add { add_OnStatusChange(value); }
            remove { remove_OnStatusChange(value); }
        }

        event _IIMAP4Events_OnReceiveDataEventHandler _IIMAP4Events_Event.OnReceiveData
        {
            add { add_OnReceiveData(value); }
            remove { remove_OnReceiveData(value); }
        }

        /// <summary>
        /// Unadvises every sink still listed and releases the connection point.
        /// </summary>
        private void ReleaseConnectionPoint()
        {
            lock (this)
            {
                if (m_ConnectionPoint == null)
                {
                    return;
                }
                foreach (_IIMAP4Events_SinkHelper aSink in m_aEventSinkHelpers)
                {
                    m_ConnectionPoint.Unadvise(aSink.m_dwCookie);
                }
                Marshal.ReleaseComObject(m_ConnectionPoint);
                m_ConnectionPoint = null;
                m_aEventSinkHelpers = null;
            }
        }
    }
}
