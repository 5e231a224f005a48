/*
 * Lets .NET handlers subscribe to five events raised by a COM object through its connection point.
 * The first subscription looks up the connection point from the container given to the
 * constructor. Each handler then gets its own sink helper, which is advised on that point, and its
 * cookie is kept in a list shared by all five events. Unsubscribing finds the helper holding that
 * handler and unadvises it, and the connection point is released once the list's last helper goes.
 * Every accessor and the cleanup method lock on the instance, so the list and the connection point
 * change together.
 */
using System;
using System.Collections;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using System.Threading;

namespace solneRa
{
    internal sealed partial class __CapabilityChart_EventProvider: __CapabilityChart_Event, IDisposable
    {
        /// <summary>
        /// Set once by the constructor; the connection point is only looked up from it on the first
        /// subscription, not at construction.
        /// </summary>
        private IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// One helper per subscription, whatever its event, so a single list serves Click,
        /// DblClick, Keydown, KeyPress and KeyUp alike; null until the first add and again after
        /// the last remove.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Doubles as the lazy-initialisation flag: null means Init must run before the next
        /// Advise.
        /// </summary>
        private IConnectionPoint m_ConnectionPoint;

        /// <summary>
        /// Must be called under the instance lock; it replaces both the connection point and the
        /// helper list, so any earlier list contents are dropped.
        /// </summary>
        private void Init()
        {
            IConnectionPoint ppCP = null;
            // Identifies the event interface whose connection point is requested from the
            // container.
            Guid riid = new Guid(new byte[]
            {
                190,
                187,
                216,
                92,
                167,
                201,
                15,
                64,
                168,
                19,
                214,
                42,
                72,
                239,
                218,
                134
            });
            // The interop signature returns nothing, so a failing result from the container
            // surfaces as an exception; the add accessor's finally still releases the lock.
            m_ConnectionPointContainer.FindConnectionPoint(ref riid, out ppCP);
            m_ConnectionPoint = (IConnectionPoint)ppCP;
            // A fresh list is created alongside each newly obtained point, keeping the two in
            // step.
            m_aEventSinkHelpers = new ArrayList();
        }

        /// <summary>
        /// Each add creates its own Advise connection rather than combining delegates, so
        /// subscribing the same handler twice gives two helpers and two cookies, and one remove
        /// takes out only one of them.
        /// </summary>
        public event __CapabilityChart_ClickEventHandler Click
        {
            add
            {
                Monitor.Enter(this);
                try
                {
                    // Covers both the first subscription ever and a subscription after a remove
                    // released the point and cleared the fields.
                    if (m_ConnectionPoint == null)
                    {
                        Init();
                    }

                    // The helper carries only this event's delegate; the other delegate fields
                    // stay null, which is what lets the remove loops of the other events skip it.
                    __CapabilityChart_SinkHelper _CapabilityChart_SinkHelper = new __CapabilityChart_SinkHelper();
                    int pdwCookie = 0;
                    // If Advise throws, the helper is never added to the list, so the list only
                    // holds helpers that have a valid cookie.
                    m_ConnectionPoint.Advise(_CapabilityChart_SinkHelper, out pdwCookie);
                    // The cookie is the only key Unadvise accepts, so it must be stored before the
                    // helper goes into the list that remove and ReleaseEventSinks read from.
                    _CapabilityChart_SinkHelper.m_dwCookie = pdwCookie;
                    _CapabilityChart_SinkHelper.m_ClickDelegate = value;
                    m_aEventSinkHelpers.Add(_CapabilityChart_SinkHelper);
                }
                finally
                {
                    Monitor.Exit(this);
                }
            }
            // Removes at most one subscription: the first helper in the list whose delegate for
            // this event equals the given handler.
            remove
            {
                Monitor.Enter(this);
                try
                {
                    // Null when nothing was ever subscribed or the last subscription was removed,
                    // in which case removing is a no-op.
                    if (m_aEventSinkHelpers != null)
                    {
                        // Count is read before RemoveAt, so the count <= 1 test below means "this
                        // was the only helper in the whole list", across all five events.
                        int count = m_aEventSinkHelpers.Count;
                        int num = 0;
                        if (0 < count)
                        {
                            do
                            {
                                __CapabilityChart_SinkHelper _CapabilityChart_SinkHelper = (__CapabilityChart_SinkHelper)m_aEventSinkHelpers[num];
                                // Delegate.Equals matches on target and method, so a new delegate
                                // built from the same method and object still finds its helper;
                                // helpers created for other events have a null field here and are
                                // skipped.
                                if (_CapabilityChart_SinkHelper.m_ClickDelegate != null && _CapabilityChart_SinkHelper.m_ClickDelegate.Equals(value))
                                {
                                    // Leaving the loop right after RemoveAt means the shifted
                                    // indices of later entries are never read.
                                    m_aEventSinkHelpers.RemoveAt(num);
                                    m_ConnectionPoint.Unadvise(_CapabilityChart_SinkHelper.m_dwCookie);
                                    // Example: with [Click A, KeyUp B], removing A sees count 2
                                    // and keeps the point; a later remove of B sees count 1,
                                    // releases the point and nulls both fields, so the next add
                                    // runs Init again.
                                    if (count <= 1)
                                    {
                                        Marshal.ReleaseComObject(m_ConnectionPoint);
                                        m_ConnectionPoint = null;
                                        m_aEventSinkHelpers = null;
                                    }
                                    break;
                                }
                                // If no helper matches, the loop ends after count steps and
                                // nothing changes.
                                num++;
                            }
                            while (num < count);
                        }
                    }
                }
                finally
                {
                    Monitor.Exit(this);
                }
            }
        }

        /// <summary>
        /// Same add/remove scheme as Click, but it stores and matches on the helper's DblClick
        /// delegate field.
        /// </summary>
        public event __CapabilityChart_DblClickEventHandler DblClick
        {
            add
            {
                Monitor.Enter(this);
                try
                {
                    if (m_ConnectionPoint == null)
                    {
                        Init();
                    }

                    __CapabilityChart_SinkHelper _CapabilityChart_SinkHelper = new __CapabilityChart_SinkHelper();
                    int pdwCookie = 0;
                    m_ConnectionPoint.Advise(_CapabilityChart_SinkHelper, out pdwCookie);
                    _CapabilityChart_SinkHelper.m_dwCookie = pdwCookie;
                    _CapabilityChart_SinkHelper.m_DblClickDelegate = value;
                    m_aEventSinkHelpers.Add(_CapabilityChart_SinkHelper);
                }
                finally
                {
                    Monitor.Exit(this);
                }
            }
            remove
            {
                Monitor.Enter(this);
                try
                {
                    if (m_aEventSinkHelpers != null)
                    {
                        int count = m_aEventSinkHelpers.Count;
                        int num = 0;
                        if (0 < count)
                        {
                            do
                            {
                                __CapabilityChart_SinkHelper _CapabilityChart_SinkHelper = (__CapabilityChart_SinkHelper)m_aEventSinkHelpers[num];
                                if (_CapabilityChart_SinkHelper.m_DblClickDelegate != null && _CapabilityChart_SinkHelper.m_DblClickDelegate.Equals(value))
                                {
                                    m_aEventSinkHelpers.RemoveAt(num);
                                    m_ConnectionPoint.Unadvise(_CapabilityChart_SinkHelper.m_dwCookie);
                                    if (count <= 1)
                                    {
                                        Marshal.ReleaseComObject(m_ConnectionPoint);
                                        m_ConnectionPoint = null;
                                        m_aEventSinkHelpers = null;
                                    }
                                    break;
                                }
                                num++;
                            }
                            while (num < count);
                        }
                    }
                }
                finally
                {
                    Monitor.Exit(this);
                }
            }
        }

        /// <summary>
        /// Same add/remove scheme as Click, but it stores and matches on the helper's Keydown
        /// delegate field.
        /// </summary>
        public event __CapabilityChart_KeydownEventHandler Keydown
        {
            add
            {
                Monitor.Enter(this);
                try
                {
                    if (m_ConnectionPoint == null)
                    {
                        Init();
                    }

                    __CapabilityChart_SinkHelper _CapabilityChart_SinkHelper = new __CapabilityChart_SinkHelper();
                    int pdwCookie = 0;
                    m_ConnectionPoint.Advise(_CapabilityChart_SinkHelper, out pdwCookie);
                    _CapabilityChart_SinkHelper.m_dwCookie = pdwCookie;
                    _CapabilityChart_SinkHelper.m_KeydownDelegate = value;
                    m_aEventSinkHelpers.Add(_CapabilityChart_SinkHelper);
                }
                finally
                {
                    Monitor.Exit(this);
                }
            }
            remove
            {
                Monitor.Enter(this);
                try
                {
                    if (m_aEventSinkHelpers != null)
                    {
                        int count = m_aEventSinkHelpers.Count;
                        int num = 0;
                        if (0 < count)
                        {
                            do
                            {
                                __CapabilityChart_SinkHelper _CapabilityChart_SinkHelper = (__CapabilityChart_SinkHelper)m_aEventSinkHelpers[num];
                                if (_CapabilityChart_SinkHelper.m_KeydownDelegate != null && _CapabilityChart_SinkHelper.m_KeydownDelegate.Equals(value))
                                {
                                    m_aEventSinkHelpers.RemoveAt(num);
                                    m_ConnectionPoint.Unadvise(_CapabilityChart_SinkHelper.m_dwCookie);
                                    if (count <= 1)
                                    {
                                        Marshal.ReleaseComObject(m_ConnectionPoint);
                                        m_ConnectionPoint = null;
                                        m_aEventSinkHelpers = null;
                                    }
                                    break;
                                }
                                num++;
                            }
                            while (num < count);
                        }
                    }
                }
                finally
                {
                    Monitor.Exit(this);
                }
            }
        }

        /// <summary>
        /// Same add/remove scheme as Click, but it stores and matches on the helper's KeyPress
        /// delegate field.
        /// </summary>
        public event __CapabilityChart_KeyPressEventHandler KeyPress
        {
            add
            {
                Monitor.Enter(this);
                try
                {
                    if (m_ConnectionPoint == null)
                    {
                        Init();
                    }

                    __CapabilityChart_SinkHelper _CapabilityChart_SinkHelper = new __CapabilityChart_SinkHelper();
                    int pdwCookie = 0;
                    m_ConnectionPoint.Advise(_CapabilityChart_SinkHelper, out pdwCookie);
                    _CapabilityChart_SinkHelper.m_dwCookie = pdwCookie;
                    _CapabilityChart_SinkHelper.m_KeyPressDelegate = value;
                    m_aEventSinkHelpers.Add(_CapabilityChart_SinkHelper);
                }
                finally
                {
                    Monitor.Exit(this);
                }
            }
            remove
            {
                Monitor.Enter(this);
                try
                {
                    if (m_aEventSinkHelpers != null)
                    {
                        int count = m_aEventSinkHelpers.Count;
                        int num = 0;
                        if (0 < count)
                        {
                            do
                            {
                                __CapabilityChart_SinkHelper _CapabilityChart_SinkHelper = (__CapabilityChart_SinkHelper)m_aEventSinkHelpers[num];
                                if (_CapabilityChart_SinkHelper.m_KeyPressDelegate != null && _CapabilityChart_SinkHelper.m_KeyPressDelegate.Equals(value))
                                {
                                    m_aEventSinkHelpers.RemoveAt(num);
                                    m_ConnectionPoint.Unadvise(_CapabilityChart_SinkHelper.m_dwCookie);
                                    if (count <= 1)
                                    {
                                        Marshal.ReleaseComObject(m_ConnectionPoint);
                                        m_ConnectionPoint = null;
                                        m_aEventSinkHelpers = null;
                                    }
                                    break;
                                }
                                num++;
                            }
                            while (num < count);
                        }
                    }
                }
                finally
                {
                    Monitor.Exit(this);
                }
            }
        }

        /// <summary>
        /// Same add/remove scheme as Click, but it stores and matches on the helper's KeyUp
        /// delegate field.
        /// </summary>
        public event __CapabilityChart_KeyUpEventHandler KeyUp
        {
            add
            {
                Monitor.Enter(this);
                try
                {
                    if (m_ConnectionPoint == null)
                    {
                        Init();
                    }

                    __CapabilityChart_SinkHelper _CapabilityChart_SinkHelper = new __CapabilityChart_SinkHelper();
                    int pdwCookie = 0;
                    m_ConnectionPoint.Advise(_CapabilityChart_SinkHelper, out pdwCookie);
                    _CapabilityChart_SinkHelper.m_dwCookie = pdwCookie;
                    _CapabilityChart_SinkHelper.m_KeyUpDelegate = value;
                    m_aEventSinkHelpers.Add(_CapabilityChart_SinkHelper);
                }
                finally
                {
                    Monitor.Exit(this);
                }
            }
            remove
            {
                Monitor.Enter(this);
                try
                {
                    if (m_aEventSinkHelpers != null)
                    {
                        int count = m_aEventSinkHelpers.Count;
                        int num = 0;
                        if (0 < count)
                        {
                            do
                            {
                                __CapabilityChart_SinkHelper _CapabilityChart_SinkHelper = (__CapabilityChart_SinkHelper)m_aEventSinkHelpers[num];
                                if (_CapabilityChart_SinkHelper.m_KeyUpDelegate != null && _CapabilityChart_SinkHelper.m_KeyUpDelegate.Equals(value))
                                {
                                    m_aEventSinkHelpers.RemoveAt(num);
                                    m_ConnectionPoint.Unadvise(_CapabilityChart_SinkHelper.m_dwCookie);
                                    if (count <= 1)
                                    {
                                        Marshal.ReleaseComObject(m_ConnectionPoint);
                                        m_ConnectionPoint = null;
                                        m_aEventSinkHelpers = null;
                                    }
                                    break;
                                }
                                num++;
                            }
                            while (num < count);
                        }
                    }
                }
                finally
                {
                    Monitor.Exit(this);
                }
            }
        }

        /// <summary>
        /// The cast throws InvalidCastException if the object does not implement
        /// IConnectionPointContainer; no COM call is made beyond that until a handler is added.
        /// </summary>
        public __CapabilityChart_EventProvider(object container)
        {
            m_ConnectionPointContainer = (IConnectionPointContainer)container;
        }

        /// <summary>
        /// Unadvises every sink still on the connection point and releases the point. Dispose
        /// calls it, and so does the finalizer when Dispose was never called; a failure here (the
        /// control already gone) is dropped, since nothing is left to clean up.
        /// </summary>
        private void ReleaseEventSinks()
        {
            Monitor.Enter(this);
            try
            {
                // A null point means nothing is advised: either no subscription was made or the
                // last one was already removed and released.
                if (m_ConnectionPoint != null)
                {
                    // The list is non-null whenever the point is, since Init sets both and remove
                    // clears both together.
                    int count = m_aEventSinkHelpers.Count;
                    for (int num = 0; num < count; num++)
                    {
                        __CapabilityChart_SinkHelper sinkHelper = (__CapabilityChart_SinkHelper)m_aEventSinkHelpers[num];
                        m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                    }
                    // The helper list and point fields are left as they are here; only the COM
                    // reference count is dropped.
                    Marshal.ReleaseComObject(m_ConnectionPoint);
                }
            }
            catch (Exception)
            {
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Runs on the finalizer thread only when Dispose was not called, since Dispose suppresses
        /// finalization.
        /// </summary>
        ~__CapabilityChart_EventProvider()
        {
            ReleaseEventSinks();
        }

        /// <summary>
        /// Lets callers detach all remaining sinks at a known time instead of waiting for garbage
        /// collection.
        /// </summary>
        public void Dispose()
        {
            ReleaseEventSinks();
            // Stops the finalizer from calling ReleaseEventSinks a second time on a point already
            // released here.
            GC.SuppressFinalize(this);
        }

    }
}
