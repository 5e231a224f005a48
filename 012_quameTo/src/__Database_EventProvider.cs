/*
 * Bridges COM connection-point events to .NET events. The constructor keeps the source's
 * IConnectionPointContainer, and the first handler added looks up the connection point. Each
 * handler added gets its own __Database_SinkHelper, advised on that point, with its cookie kept in
 * one list shared by both events. Removing the last handler, Dispose, or finalization unadvises
 * and releases the point. The list and the connection point are touched only under lock(this).
 */
using System;
using System.Collections;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    internal sealed partial class __Database_EventProvider : __Database_Event, IDisposable
    {
        /// <summary>
        /// Set once by the constructor and never cleared, so Init can run again after the
        /// connection point has been released.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// Holds one sink per added handler for both events together. It is null before the first
        /// add and after the last sink is removed.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;


        private void Init()
        {


            System.Runtime.InteropServices.ComTypes.IConnectionPoint tempConnectionPoint = null;
            // Init finds the connection point by the interface id built from these bytes. It runs
            // only while m_ConnectionPoint is null.
            Guid tempGuid = new Guid(new byte[]
            {
                0x47,
                0xdf,
                0x8,
                0x72,
                0x73,
                0xae,
                0x9c,
                0x4d,
                0x8e,
                0x15,
                0x6d,
                0x96,
                0xca,
                0x38,
                0x9f,
                0x9a
            }
            );
            m_ConnectionPointContainer.FindConnectionPoint(ref tempGuid, out tempConnectionPoint);
            m_ConnectionPoint = tempConnectionPoint;
            // The list is created after the lookup succeeds, so an add always finds both set
            // together.
            m_aEventSinkHelpers = new System.Collections.ArrayList();
        }

        public event __Database_ConnectedEventHandler Connected
        {
        add
        {
            lock (this)
            {
                // Nothing is connected until the first handler is added. Setup happens again if a
                // removal has cleared the state.
                if (m_ConnectionPoint == null)
                {
                    Init();
                }
                // A new sink per handler means one Advise per handler, so adding the same delegate
                // twice advises twice and needs two removals.
                __Database_SinkHelper sinkHelper = new __Database_SinkHelper();
                int cookie;
                m_ConnectionPoint.Advise(sinkHelper, out cookie);
                // The cookie and delegate are stored after Advise. A callback arriving in between
                // reaches a sink whose delegate is still null, and the sink's null check drops it.
                sinkHelper.m_dwCookie = cookie;
                sinkHelper.m_ConnectedDelegate = value;
                m_aEventSinkHelpers.Add(sinkHelper);
            }
        }

        remove
        {
            lock (this)
            {
                if (m_aEventSinkHelpers != null)
                {
                    // count is read before RemoveAt, so count == 1 below means the list is now
                    // empty. This counts sinks of both events, not just Connected ones.
                    int count = m_aEventSinkHelpers.Count;
                    for (int sinkNumber = 0; sinkNumber < count; sinkNumber++)
                    {
                        __Database_SinkHelper sink = (__Database_SinkHelper)m_aEventSinkHelpers[sinkNumber];
                        // Sinks added for Disconnected have a null Connected delegate and are
                        // skipped. Only the first matching sink is removed.
                        if (sink.m_ConnectedDelegate != null)
                        {
                            if (sink.m_ConnectedDelegate.Equals(value))
                            {
                                m_aEventSinkHelpers.RemoveAt(sinkNumber);
                                m_ConnectionPoint.Unadvise(sink.m_dwCookie);
                                if (count == 1)
                                {
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                    m_ConnectionPoint = null;
                                    m_aEventSinkHelpers = null;
                                }
                                // The break is required because RemoveAt shifts the indexes and
                                // leaves count stale. Removing a handler that was never added
                                // changes nothing.
                                break;
                            }
                        }
                    }
                }
            }
        }
        }

        public event __Database_DisconnectedEventHandler Disconnected
        {
        add
        {
            lock (this)
            {
                if (m_ConnectionPoint == null)
                {
                    Init();
                }
                __Database_SinkHelper sinkHelper = new __Database_SinkHelper();
                int cookie;
                m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                sinkHelper.m_DisconnectedDelegate = value;
                m_aEventSinkHelpers.Add(sinkHelper);
            }
        }

        remove
        {
            lock (this)
            {
                if (m_aEventSinkHelpers != null)
                {
                    int count = m_aEventSinkHelpers.Count;
                    for (int sinkNumber = 0; sinkNumber < count; sinkNumber++)
                    {
                        __Database_SinkHelper sink = (__Database_SinkHelper)m_aEventSinkHelpers[sinkNumber];
                        if (sink.m_DisconnectedDelegate != null)
                        {
                            if (sink.m_DisconnectedDelegate.Equals(value))
                            {
                                m_aEventSinkHelpers.RemoveAt(sinkNumber);
                                m_ConnectionPoint.Unadvise(sink.m_dwCookie);
                                if (count == 1)
                                {
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                    m_ConnectionPoint = null;
                                    m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                        }
                    }
                }
            }
        }
        }

        /// <summary>
        /// The cast throws InvalidCastException if objImp lacks IConnectionPointContainer. No
        /// connection is made until the first add.
        /// </summary>
        public __Database_EventProvider(Object objImp)
        {
            m_ConnectionPointContainer = (System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)objImp;
        }

        public void Dispose()
        {
            ReleaseSinks();
            // Suppressing finalization after the release keeps the finalizer from repeating it.
            GC.SuppressFinalize(this);
        }

        ~__Database_EventProvider()
        {
            ReleaseSinks();
        }

        /// <summary>
        /// Unadvises every sink still on the list and releases the connection point; called by
        /// Dispose and by the finalizer.
        /// </summary>
        private void ReleaseSinks()
        {
            lock (this)
            {
                // A null connection point means it was never set up or is already released, so
                // repeated calls do nothing.
                if (m_ConnectionPoint != null)
                {
                    int count = m_aEventSinkHelpers.Count;
                    for (int sinkNumber = 0; sinkNumber < count; sinkNumber++)
                    {
                        __Database_SinkHelper sink = (__Database_SinkHelper)m_aEventSinkHelpers[sinkNumber];
                        m_ConnectionPoint.Unadvise(sink.m_dwCookie);
                    }
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                    m_ConnectionPoint = null;
                    m_aEventSinkHelpers = null;
                }
            }
        }
    }
}
