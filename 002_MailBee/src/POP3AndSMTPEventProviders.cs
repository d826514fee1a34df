/*
 * Connects managed event handlers to a COM component's POP3 and SMTP event connection points. Each
 * provider gets the component as a connection point container and, on the first handler added,
 * looks up the connection point for its event interface. Every handler added gets its own sink
 * helper, registered through Advise, with the returned cookie and the handler stored on it. All
 * events of one provider share a single connection point and helper list, guarded by locking the
 * provider. Removing the last helper, or calling Dispose, unadvises and releases the connection
 * point, so a later add starts over by finding it again.
 */
namespace MailBee
{
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    using System.Collections;
    using System.Runtime.CompilerServices;

    /// <summary>
    /// Provider for the POP3 event interface; every event below shares m_ConnectionPoint and
    /// m_aEventSinkHelpers, so the list mixes helpers from different events.
    /// </summary>
    internal sealed class _IPOP3Events_EventProvider : _IPOP3Events_Event, IDisposable
    {
        /// <summary>
        /// Set once by the constructor and only read afterwards, by Init each time the connection
        /// point has to be found again.
        /// </summary>
        private UCOMIConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// Null until the first add and again after the last remove or Dispose; otherwise it holds
        /// one helper per subscribed handler, across all four events.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Null means not connected; the add accessors test this field, not the list, to decide
        /// whether Init must run first.
        /// </summary>
        private UCOMIConnectionPoint m_ConnectionPoint;

        /// <summary>
        /// Called only from an add accessor while the lock is held and m_ConnectionPoint is null,
        /// so a connection point and a fresh list are always set up together.
        /// </summary>
        private void Init()
        {
            UCOMIConnectionPoint connectionPoint = null;
            // The lookup key is the interface ID of the POP3 events interface, so only the
            // connection point for that interface is requested from the container.
            Guid eventsIid = typeof(_IPOP3Events).GUID;
            m_ConnectionPointContainer.FindConnectionPoint(ref eventsIid, out connectionPoint);
            m_ConnectionPoint = connectionPoint;
            // A new list replaces any earlier one; after a release, helpers from a previous
            // connection are never carried over.
            m_aEventSinkHelpers = new ArrayList();
        }

        /// <summary>
        /// Subscribing registers a new sink for this handler; unsubscribing looks for the helper
        /// that carries the same delegate in this event's field.
        /// </summary>
        public event _IPOP3Events_OnMessageCompleteEventHandler OnMessageComplete
        {
            add
            {
                // Locking the provider serializes every add, remove and Dispose, because all of
                // them read and change the same connection point and list.
                lock (this)
                {
                    // True on the first subscription and after the last helper was removed or
                    // Dispose ran.
                    if (m_ConnectionPoint == null)
                    {
                        Init();
                    }
                    // Each handler gets its own helper, so adding the same handler twice makes two
                    // helpers and two separate registrations.
                    _IPOP3Events_SinkHelper helper = new _IPOP3Events_SinkHelper();
                    int cookie = 0;
                    // Advise registers the helper as a sink with the component and returns a
                    // cookie that identifies this registration.
                    m_ConnectionPoint.Advise(helper, out cookie);
                    // The cookie is kept on the helper because Unadvise in remove and Dispose
                    // needs it to cancel exactly this registration.
                    helper.m_dwCookie = cookie;
                    helper.m_OnMessageCompleteDelegate = value;
                    // The helper is listed only after Advise returned, so a listed helper always
                    // has a cookie to unadvise.
                    m_aEventSinkHelpers.Add(helper);
                }
            }
            remove
            {
                lock (this)
                {
                    // Count is read before removal, so the "count <= 1" test below means this
                    // helper was the only one left in the shared list. With 3 helpers, removing
                    // one leaves 2 and the link stays open. With 1, the link is released. With no
                    // list (before the first add or after the last remove) nothing is removed.
                    int count = m_aEventSinkHelpers?.Count ?? 0;
                    for (int i = 0; i < count; i++)
                    {
                        _IPOP3Events_SinkHelper helper = (_IPOP3Events_SinkHelper)m_aEventSinkHelpers[i];
                        // Delegate equality matches a delegate with the same target and method, so
                        // removing with a new delegate built from the same method still finds the
                        // helper; helpers for other events have null in this field and are passed
                        // over.
                        if (helper.m_OnMessageCompleteDelegate != null && helper.m_OnMessageCompleteDelegate.Equals(value))
                        {
                            // Removing at i is safe here only because the loop breaks right after,
                            // so the shifted indices are never used.
                            m_aEventSinkHelpers.RemoveAt(i);
                            // Cancels the component's registration of this helper by its cookie.
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if (count <= 1)
                            {
                                // Releases the runtime wrapper's reference to the connection point
                                // once no helper of any event is left.
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                // Both fields go back to null together, so the next add runs Init
                                // again.
                                m_aEventSinkHelpers = null;
                            }
                            // Only the first matching helper is removed; a handler added twice
                            // needs two removes, taking the earlier helper first.
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same pattern as OnMessageComplete, with the handler kept in the helper's
        /// receive-complete field.
        /// </summary>
        public event _IPOP3Events_OnReceiveCompleteEventHandler OnReceiveComplete
        {
            add
            {
                lock (this)
                {
                    if (m_ConnectionPoint == null)
                    {
                        Init();
                    }
                    _IPOP3Events_SinkHelper helper = new _IPOP3Events_SinkHelper();
                    int cookie = 0;
                    m_ConnectionPoint.Advise(helper, out cookie);
                    helper.m_dwCookie = cookie;
                    helper.m_OnReceiveCompleteDelegate = value;
                    m_aEventSinkHelpers.Add(helper);
                }
            }
            remove
            {
                lock (this)
                {
                    int count = m_aEventSinkHelpers?.Count ?? 0;
                    for (int i = 0; i < count; i++)
                    {
                        _IPOP3Events_SinkHelper helper = (_IPOP3Events_SinkHelper)m_aEventSinkHelpers[i];
                        // Only helpers whose receive-complete field holds an equal delegate match;
                        // a handler never added leaves the loop with nothing changed.
                        if (helper.m_OnReceiveCompleteDelegate != null && helper.m_OnReceiveCompleteDelegate.Equals(value))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if (count <= 1)
                            {
                                // Release happens only when this was the sole helper in the shared
                                // list; with a second helper subscribed to another event, the
                                // connection stays open.
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same pattern, with the handler in the helper's receive-progress field.
        /// </summary>
        public event _IPOP3Events_OnReceiveProgressEventHandler OnReceiveProgress
        {
            add
            {
                lock (this)
                {
                    if (m_ConnectionPoint == null)
                    {
                        Init();
                    }
                    _IPOP3Events_SinkHelper helper = new _IPOP3Events_SinkHelper();
                    int cookie = 0;
                    // Each add calls Advise once, so two progress handlers mean two registrations
                    // and two cookies on the same connection point.
                    m_ConnectionPoint.Advise(helper, out cookie);
                    helper.m_dwCookie = cookie;
                    helper.m_OnReceiveProgressDelegate = value;
                    m_aEventSinkHelpers.Add(helper);
                }
            }
            // Unsubscribing a handler that was never added, or calling remove before any add,
            // finds no match and changes nothing.
            remove
            {
                lock (this)
                {
                    int count = m_aEventSinkHelpers?.Count ?? 0;
                    for (int i = 0; i < count; i++)
                    {
                        _IPOP3Events_SinkHelper helper = (_IPOP3Events_SinkHelper)m_aEventSinkHelpers[i];
                        if (helper.m_OnReceiveProgressDelegate != null && helper.m_OnReceiveProgressDelegate.Equals(value))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if (count <= 1)
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same pattern, with the handler in the helper's receive-start field.
        /// </summary>
        public event _IPOP3Events_OnReceiveStartEventHandler OnReceiveStart
        {
            add
            {
                lock (this)
                {
                    // Subscribing to this event after every other handler was removed finds the
                    // connection point again through Init.
                    if (m_ConnectionPoint == null)
                    {
                        Init();
                    }
                    _IPOP3Events_SinkHelper helper = new _IPOP3Events_SinkHelper();
                    int cookie = 0;
                    m_ConnectionPoint.Advise(helper, out cookie);
                    helper.m_dwCookie = cookie;
                    helper.m_OnReceiveStartDelegate = value;
                    m_aEventSinkHelpers.Add(helper);
                }
            }
            remove
            {
                lock (this)
                {
                    int count = m_aEventSinkHelpers?.Count ?? 0;
                    for (int i = 0; i < count; i++)
                    {
                        _IPOP3Events_SinkHelper helper = (_IPOP3Events_SinkHelper)m_aEventSinkHelpers[i];
                        // For example, with handlers on OnReceiveStart and OnMessageComplete,
                        // removing the start handler leaves one helper, so the list and connection
                        // point stay.
                        if (helper.m_OnReceiveStartDelegate != null && helper.m_OnReceiveStartDelegate.Equals(value))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if (count <= 1)
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// The cast requires the container to implement the connection point container interface;
        /// any other object fails here with an InvalidCastException.
        /// </summary>
        public _IPOP3Events_EventProvider(object container)
        {
            m_ConnectionPointContainer = (UCOMIConnectionPointContainer)container;
        }

        /// <summary>
        /// Unadvises every sink still listed and releases the connection point, so the component
        /// calls no handler through a disposed provider.
        /// </summary>
        public void Dispose()
        {
            // Takes the same lock as the accessors, so no add or remove runs while the sinks are
            // being unadvised.
            lock (this)
            {
                // Skipped when nothing is subscribed or Dispose already ran, so calling Dispose
                // twice does no further work.
                if (m_ConnectionPoint != null)
                {
                    // Every listed helper is unadvised by its cookie, whichever event it was added
                    // for.
                    foreach (_IPOP3Events_SinkHelper helper in m_aEventSinkHelpers)
                    {
                        m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                    }
                    Marshal.ReleaseComObject(m_ConnectionPoint);
                    m_ConnectionPoint = null;
                    // After this, an add would run Init again and connect anew.
                    m_aEventSinkHelpers = null;
                }
            }
            GC.SuppressFinalize(this);
        }
    }

    /// <summary>
    /// Provider for the SMTP event interface; it keeps the same shared connection point, helper
    /// list and lock rules as the POP3 provider, for six events.
    /// </summary>
    internal sealed class _ISMTPEvents_EventProvider : _ISMTPEvents_Event, IDisposable
    {
        /// <summary>
        /// Kept for Init, which may run more than once over the provider's life.
        /// </summary>
        private UCOMIConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// Holds helpers from all six SMTP events in the order they were added.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;
        private UCOMIConnectionPoint m_ConnectionPoint;

        /// <summary>
        /// Runs under the lock from an add accessor, only when m_ConnectionPoint is null.
        /// </summary>
        private void Init()
        {
            UCOMIConnectionPoint connectionPoint = null;
            // Uses the SMTP events interface ID, so the connection point found here is separate
            // from any POP3 one on the same component.
            Guid eventsIid = typeof(_ISMTPEvents).GUID;
            m_ConnectionPointContainer.FindConnectionPoint(ref eventsIid, out connectionPoint);
            m_ConnectionPoint = connectionPoint;
            m_aEventSinkHelpers = new ArrayList();
        }

        /// <summary>
        /// Each subscription advises a new helper carrying the handler in its receive-data field.
        /// </summary>
        public event _ISMTPEvents_OnReceiveDataEventHandler OnReceiveData
        {
            add
            {
                lock (this)
                {
                    if (m_ConnectionPoint == null)
                    {
                        Init();
                    }
                    _ISMTPEvents_SinkHelper helper = new _ISMTPEvents_SinkHelper();
                    int cookie = 0;
                    // The cookie from Advise is what remove later passes to Unadvise.
                    m_ConnectionPoint.Advise(helper, out cookie);
                    helper.m_dwCookie = cookie;
                    helper.m_OnReceiveDataDelegate = value;
                    m_aEventSinkHelpers.Add(helper);
                }
            }
            remove
            {
                lock (this)
                {
                    // Reading zero when the list is null lets remove run before any add or after
                    // release without touching the list.
                    int count = m_aEventSinkHelpers?.Count ?? 0;
                    for (int i = 0; i < count; i++)
                    {
                        _ISMTPEvents_SinkHelper helper = (_ISMTPEvents_SinkHelper)m_aEventSinkHelpers[i];
                        // Equality on the receive-data field alone, so helpers added for other
                        // events never match here.
                        if (helper.m_OnReceiveDataDelegate != null && helper.m_OnReceiveDataDelegate.Equals(value))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            // Count was read before RemoveAt, so a value of one means the list is
                            // now empty.
                            if (count <= 1)
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same pattern, with the handler in the helper's send-data field.
        /// </summary>
        public event _ISMTPEvents_OnSendDataEventHandler OnSendData
        {
            add
            {
                lock (this)
                {
                    if (m_ConnectionPoint == null)
                    {
                        Init();
                    }
                    _ISMTPEvents_SinkHelper helper = new _ISMTPEvents_SinkHelper();
                    int cookie = 0;
                    m_ConnectionPoint.Advise(helper, out cookie);
                    helper.m_dwCookie = cookie;
                    helper.m_OnSendDataDelegate = value;
                    // The helper joins the shared list only after its registration succeeded.
                    m_aEventSinkHelpers.Add(helper);
                }
            }
            remove
            {
                lock (this)
                {
                    int count = m_aEventSinkHelpers?.Count ?? 0;
                    for (int i = 0; i < count; i++)
                    {
                        _ISMTPEvents_SinkHelper helper = (_ISMTPEvents_SinkHelper)m_aEventSinkHelpers[i];
                        // For example, a handler H added twice to OnSendData sits in two helpers;
                        // the first remove drops the earlier one and the second remove drops the
                        // other.
                        if (helper.m_OnSendDataDelegate != null && helper.m_OnSendDataDelegate.Equals(value))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if (count <= 1)
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same pattern, with the handler in the helper's send-complete field.
        /// </summary>
        public event _ISMTPEvents_OnSendCompleteEventHandler OnSendComplete
        {
            add
            {
                lock (this)
                {
                    // Lazy connection: nothing is looked up on the component until some handler is
                    // added.
                    if (m_ConnectionPoint == null)
                    {
                        Init();
                    }
                    _ISMTPEvents_SinkHelper helper = new _ISMTPEvents_SinkHelper();
                    int cookie = 0;
                    m_ConnectionPoint.Advise(helper, out cookie);
                    helper.m_dwCookie = cookie;
                    helper.m_OnSendCompleteDelegate = value;
                    m_aEventSinkHelpers.Add(helper);
                }
            }
            remove
            {
                lock (this)
                {
                    int count = m_aEventSinkHelpers?.Count ?? 0;
                    for (int i = 0; i < count; i++)
                    {
                        _ISMTPEvents_SinkHelper helper = (_ISMTPEvents_SinkHelper)m_aEventSinkHelpers[i];
                        if (helper.m_OnSendCompleteDelegate != null && helper.m_OnSendCompleteDelegate.Equals(value))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            // With three helpers listed across events, removing this one leaves
                            // two and the connection stays open.
                            if (count <= 1)
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same pattern, with the handler in the helper's send-progress field.
        /// </summary>
        public event _ISMTPEvents_OnSendProgressEventHandler OnSendProgress
        {
            add
            {
                lock (this)
                {
                    if (m_ConnectionPoint == null)
                    {
                        Init();
                    }
                    _ISMTPEvents_SinkHelper helper = new _ISMTPEvents_SinkHelper();
                    int cookie = 0;
                    m_ConnectionPoint.Advise(helper, out cookie);
                    helper.m_dwCookie = cookie;
                    helper.m_OnSendProgressDelegate = value;
                    m_aEventSinkHelpers.Add(helper);
                }
            }
            remove
            {
                lock (this)
                {
                    int count = m_aEventSinkHelpers?.Count ?? 0;
                    for (int i = 0; i < count; i++)
                    {
                        _ISMTPEvents_SinkHelper helper = (_ISMTPEvents_SinkHelper)m_aEventSinkHelpers[i];
                        if (helper.m_OnSendProgressDelegate != null && helper.m_OnSendProgressDelegate.Equals(value))
                        {
                            // Removal and Unadvise both happen under the lock, so Dispose cannot
                            // unadvise the same cookie in between.
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if (count <= 1)
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same pattern, with the handler in the helper's send-start field.
        /// </summary>
        public event _ISMTPEvents_OnSendStartEventHandler OnSendStart
        {
            add
            {
                lock (this)
                {
                    if (m_ConnectionPoint == null)
                    {
                        Init();
                    }
                    _ISMTPEvents_SinkHelper helper = new _ISMTPEvents_SinkHelper();
                    int cookie = 0;
                    m_ConnectionPoint.Advise(helper, out cookie);
                    helper.m_dwCookie = cookie;
                    helper.m_OnSendStartDelegate = value;
                    m_aEventSinkHelpers.Add(helper);
                }
            }
            remove
            {
                lock (this)
                {
                    int count = m_aEventSinkHelpers?.Count ?? 0;
                    for (int i = 0; i < count; i++)
                    {
                        _ISMTPEvents_SinkHelper helper = (_ISMTPEvents_SinkHelper)m_aEventSinkHelpers[i];
                        if (helper.m_OnSendStartDelegate != null && helper.m_OnSendStartDelegate.Equals(value))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            // Unadvise uses the cookie saved when this helper was advised.
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if (count <= 1)
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same pattern, with the handler in the helper's message-ready field.
        /// </summary>
        public event _ISMTPEvents_OnMessageReadyEventHandler OnMessageReady
        {
            add
            {
                lock (this)
                {
                    if (m_ConnectionPoint == null)
                    {
                        Init();
                    }
                    _ISMTPEvents_SinkHelper helper = new _ISMTPEvents_SinkHelper();
                    int cookie = 0;
                    m_ConnectionPoint.Advise(helper, out cookie);
                    helper.m_dwCookie = cookie;
                    // Set after Advise, like the other events, on a helper used only for this one
                    // handler.
                    helper.m_OnMessageReadyDelegate = value;
                    m_aEventSinkHelpers.Add(helper);
                }
            }
            remove
            {
                lock (this)
                {
                    int count = m_aEventSinkHelpers?.Count ?? 0;
                    for (int i = 0; i < count; i++)
                    {
                        _ISMTPEvents_SinkHelper helper = (_ISMTPEvents_SinkHelper)m_aEventSinkHelpers[i];
                        if (helper.m_OnMessageReadyDelegate != null && helper.m_OnMessageReadyDelegate.Equals(value))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if (count <= 1)
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                // Nulling the list together with the connection point keeps the
                                // rule that both are null or both are set.
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Stores the component for later lookups; no connection point is requested until the first
        /// add.
        /// </summary>
        public _ISMTPEvents_EventProvider(object container)
        {
            m_ConnectionPointContainer = (UCOMIConnectionPointContainer)container;
        }

        /// <summary>
        /// The same cleanup as the POP3 provider's Dispose.
        /// </summary>
        public void Dispose()
        {
            lock (this)
            {
                if (m_ConnectionPoint != null)
                {
                    // Unadvises every listed helper, whichever of the six events it was added for.
                    foreach (_ISMTPEvents_SinkHelper helper in m_aEventSinkHelpers)
                    {
                        m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                    }
                    Marshal.ReleaseComObject(m_ConnectionPoint);
                    m_ConnectionPoint = null;
                    m_aEventSinkHelpers = null;
                }
            }
            // Called outside the lock and after cleanup, whether or not anything was connected.
            GC.SuppressFinalize(this);
        }
    }
}
