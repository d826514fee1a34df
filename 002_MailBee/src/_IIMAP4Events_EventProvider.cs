/*
 * Lets .NET code attach delegates to the IMAP4 component's COM events through a connection point.
 * The connection point is looked up lazily on the first add. Each add creates its own sink helper,
 * advised with its own cookie and holding one delegate. Each remove detaches the first sink with
 * an equal delegate, and when that was the only sink it releases the connection point and nulls
 * both fields. All adds and removes lock this instance, so they run one at a time.
 */
namespace MailBee
{
    using System;
    using System.Runtime.InteropServices;
    using Microsoft.Win32;
    using System.Collections;
    using MailBee;

    /// <summary>
    /// Event provider wrapper class definition
    /// </summary>
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    internal sealed partial class _IIMAP4Events_EventProvider : _IIMAP4Events_Event, IDisposable
    {
        /// <summary> Connection point container management object reference </summary>
        private System.Runtime.InteropServices.UCOMIConnectionPointContainer m_ConnectionPointContainer;

        /// <summary> A dynamic list to which event sink helpers are registered </summary>
        private ArrayList m_aEventSinkHelpers;

        /// <summary> Connection point interface for advising/unadvising sinks </summary>
        private System.Runtime.InteropServices.UCOMIConnectionPoint m_ConnectionPoint;

        /// <summary>
        /// Event provider class constructor
        /// </summary>
        /// <param name="RCWConnectionPointContainer">Connection point container management object reference</param>
        public _IIMAP4Events_EventProvider(Object RCWConnectionPointContainer)
        {
            // The cast queries the COM object for the container interface, so an object that does
            // not implement it makes the constructor throw InvalidCastException.
            m_ConnectionPointContainer = (UCOMIConnectionPointContainer)RCWConnectionPointContainer;
        }

        /// <summary>
        /// CLR External object disposal control method
        /// </summary>
        public void Dispose()
        {
            ReleaseConnectionPoint();
            // If the release throws, this call is not reached and the object stays registered for
            // finalization.
            GC.SuppressFinalize(this);
        }

        /// <summary>
        /// Connection point initialization method which locates ones for a particular connectible interface
        /// and creates an event sink helper list
        /// </summary> 
        private void Init()
        {
            UCOMIConnectionPoint aCP = null;
            // All three events use this one interface GUID, so a single connection point and a
            // single list carry sinks for every event.
            Guid aGUID = typeof(_IIMAP4Events).GUID;
            m_ConnectionPointContainer.FindConnectionPoint(ref aGUID, out aCP);
            m_ConnectionPoint = aCP;
            // Init only runs while m_ConnectionPoint is null, so the list is created alongside
            // each new lookup of the connection point.
            m_aEventSinkHelpers = new ArrayList();
        }

        // Attach method for the event-handlers
        public void add_OnAlert(_IIMAP4Events_OnAlertEventHandler handler)
        {
            lock (this)
            {
                if (m_ConnectionPoint == null)
                {
                    Init();
                }

                // There is one sink per add, so adding the same delegate twice advises two sinks
                // and takes two removes to detach.
                _IIMAP4Events_SinkHelper aSink = new _IIMAP4Events_SinkHelper();
                int aCookie = 0;
                // Advise returns the cookie that Unadvise needs later, and the cookie is stored on
                // the sink for that.
                this.m_ConnectionPoint.Advise(aSink, out aCookie);
                aSink.m_dwCookie = aCookie;
                aSink.m_OnAlertDelegate = handler;
                this.m_aEventSinkHelpers.Add(aSink);
            }
        }

        // Detach method for the event-handlers
        public void remove_OnAlert(_IIMAP4Events_OnAlertEventHandler handler)
        {
            lock (this)
            {
                // There is no list before the first add or after the last remove: nothing to remove.
                int n = m_aEventSinkHelpers?.Count ?? 0;
                // n is the count before any removal, so the single-sink check below still sees the
                // list as it was.
                int i = 0;
                if (i < n)
                {
                    do
                    {
                        _IIMAP4Events_SinkHelper aSink = (_IIMAP4Events_SinkHelper)m_aEventSinkHelpers[i];
                        // Delegate.Equals matches the same target and method, so a newly created
                        // delegate for the same method detaches the earlier one.
                        if (aSink.m_OnAlertDelegate != null && aSink.m_OnAlertDelegate.Equals(handler))
                        {
                            // Only the first match is removed before the loop stops, and if
                            // nothing matches, nothing changes.
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(aSink.m_dwCookie);
                            // With two sinks (n = 2), removing one keeps the connection point for
                            // the other. Removing the last one later sees n = 1 and falls through
                            // to release it.
                            if (n > 1)
                            {
                                break;
                            }
                            // Nulling both fields returns the provider to its starting state, so
                            // the next add calls Init again.
                            Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                            break;
                        }
                        i = i + 1;
                    }
                    while (i < n);
                }
            }
        }

        // Attach method for the event-handlers
        public void add_OnStatusChange(_IIMAP4Events_OnStatusChangeEventHandler handler)
        {
            lock (this)
            {
                if (m_ConnectionPoint == null)
                {
                    Init();
                }

                _IIMAP4Events_SinkHelper aSink = new _IIMAP4Events_SinkHelper();
                int aCookie = 0;
                this.m_ConnectionPoint.Advise(aSink, out aCookie);
                aSink.m_dwCookie = aCookie;
                // Only the status-change delegate is set, and that field is what
                // remove_OnStatusChange matches on.
                aSink.m_OnStatusChangeDelegate = handler;
                this.m_aEventSinkHelpers.Add(aSink);
            }
        }

        // Detach method for the event-handlers
        public void remove_OnStatusChange(_IIMAP4Events_OnStatusChangeEventHandler handler)
        {
            lock (this)
            {
                // A null list gives n = 0, so the loop is skipped.
                int n = m_aEventSinkHelpers?.Count ?? 0;
                int i = 0;
                if (i < n)
                {
                    do
                    {
                        _IIMAP4Events_SinkHelper aSink = (_IIMAP4Events_SinkHelper)m_aEventSinkHelpers[i];
                        if (aSink.m_OnStatusChangeDelegate != null && aSink.m_OnStatusChangeDelegate.Equals(handler))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(aSink.m_dwCookie);
                            if (n > 1)
                            {
                                break;
                            }
                            // This is reached when the list held a single sink, whichever of the
                            // three events it was added for.
                            Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                            break;
                        }
                        i = i + 1;
                    }
                    while (i < n);
                }
            }
        }

        // Attach method for the event-handlers
        public void add_OnReceiveData(_IIMAP4Events_OnReceiveDataEventHandler handler)
        {
            lock (this)
            {
                if (m_ConnectionPoint == null)
                {
                    // This also runs after a remove has released the connection point.
                    Init();
                }

                _IIMAP4Events_SinkHelper aSink = new _IIMAP4Events_SinkHelper();
                int aCookie = 0;
                this.m_ConnectionPoint.Advise(aSink, out aCookie);
                aSink.m_dwCookie = aCookie;
                aSink.m_OnReceiveDataDelegate = handler;
                this.m_aEventSinkHelpers.Add(aSink);
            }
        }

        // Detach method for the event-handlers
        public void remove_OnReceiveData(_IIMAP4Events_OnReceiveDataEventHandler handler)
        {
            lock (this)
            {
                int n = m_aEventSinkHelpers?.Count ?? 0;
                int i = 0;
                if (i < n)
                {
                    do
                    {
                        _IIMAP4Events_SinkHelper aSink = (_IIMAP4Events_SinkHelper)m_aEventSinkHelpers[i];
                        // Only the receive-data delegate is compared, so sinks added for other
                        // events never match here.
                        if (aSink.m_OnReceiveDataDelegate != null && aSink.m_OnReceiveDataDelegate.Equals(handler))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(aSink.m_dwCookie);
                            if (n > 1)
                            {
                                break;
                            }
                            // The last sink is gone, so the connection point is let go and the
                            // next add starts over with Init.
                            Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                            break;
                        }
                        i = i + 1;
                    }
                    while (i < n);
                }
            }
        }
    }
}
