/*
 * Wraps the COM connection-point protocol as .NET events in two provider classes, each exposing
 * Click, DblClick, Keydown, KeyPress and KeyUp. A provider is built around a connection point
 * container and looks up its connection point lazily, when the first handler is added. Each added
 * handler gets its own sink helper, advised separately on that one connection point, and the
 * returned cookie is kept for unadvising. Removal unadvises the first helper whose slot for that
 * event matches, and removing the last helper releases the point so a later add starts over.
 * Cleanup runs from Dispose or else from the finalizer, and all of it runs under a lock on the
 * provider instance.
 */
namespace solneRa {
    internal sealed partial class __ParetoChart_EventProvider: __ParetoChart_Event, System.IDisposable {
        /// <summary>
        /// Set once by the constructor and afterwards read only by Init to find the connection
        /// point; nothing here releases it.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// One sink helper per added handler, across all five events, in the order they were added.
        /// It is null until the first add and again after the last removal, so a null list tells a
        /// remove that there is nothing to look for.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Null both before the first add and after the final removal. The add accessors test it to
        /// decide whether Init has to run again.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
        /// <summary>
        /// Finds the connection point for the interface named by the fixed GUID and starts an empty
        /// helper list. It is called only from add accessors while the lock is held, and only when
        /// the point is null, so it runs again after a full release.
        /// </summary>
        private void Init() {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint pConnectionPoint = null;
            System.Guid __uuid_of = new System.Guid(new byte[] {0x45,0x63,0x44,0x52,0x26,0xCC,0x1B,0x4B,0xA1,0x92,0x1A,0x10,0x88,0xD0,0xD1,0xD4});
            // If the container does not offer this interface the call throws before either field
            // is assigned, so the point stays null and the next add retries the lookup; the
            // caller's finally block still releases the lock.
            this.m_ConnectionPointContainer.FindConnectionPoint(ref __uuid_of, out pConnectionPoint);
            this.m_ConnectionPoint = pConnectionPoint;
            // The list is created only after the point is stored, so a failed lookup leaves both
            // fields unchanged.
            m_aEventSinkHelpers = new System.Collections.ArrayList();
        }
        /// <summary>
        /// Every add builds its own helper and makes its own Advise call. Adding the same handler
        /// twice therefore yields two helpers and two cookies, and each one needs its own remove.
        /// </summary>
        public event __ParetoChart_ClickEventHandler Click {
        add {
            // Locks on the provider itself, the same lock every accessor and ReleaseEventSinks
            // take. This serialises Init, list changes and Advise/Unadvise calls across threads.
            System.Threading.Monitor.Enter(this);
            try {
                if (m_ConnectionPoint == null) {
                    Init();
                }
                __ParetoChart_SinkHelper eventSinkHelper = new __ParetoChart_SinkHelper();
                int cookie = 0;
                // Advise runs before the helper is listed. If it throws, the helper is simply
                // dropped and the list keeps its earlier contents.
                m_ConnectionPoint.Advise(eventSinkHelper, out cookie);
                // The cookie is the only handle Unadvise accepts, so it is kept on the helper that
                // remove will later find.
                eventSinkHelper.m_dwCookie = cookie;
                eventSinkHelper.m_ClickDelegate = value;
                m_aEventSinkHelpers.Add(eventSinkHelper);
            } 
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        // Removes at most one subscription: the first helper, in add order, whose Click slot
        // equals the given handler. A handler that was never added, or a remove after everything
        // was released, does nothing.
        remove {
            System.Threading.Monitor.Enter(this);
            try {
                if (m_aEventSinkHelpers != null) {
                    // The count covers helpers for all five events, not just Click. It is read
                    // before any removal, so it tells whether the matched helper was the last one
                    // of any kind.
                    int helperCount = m_aEventSinkHelpers.Count;
                    int i = 0;
                    if (0 < helperCount) {
                        do {
                            __ParetoChart_SinkHelper eventSinkHelper = (__ParetoChart_SinkHelper)m_aEventSinkHelpers[i];
                            // Delegate equality compares target and method, so a newly built but
                            // equivalent delegate still matches. Helpers added for other events
                            // leave this slot null and are skipped.
                            if (eventSinkHelper.m_ClickDelegate != null && eventSinkHelper.m_ClickDelegate.Equals(value) == true) {
                                // Removing during the loop skips nothing, because every path after
                                // a match leaves the loop at once.
                                m_aEventSinkHelpers.RemoveAt(i);
                                m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                                // Example: with a Click helper and a KeyUp helper listed, removing
                                // the Click handler sees helperCount 2 and stops here, leaving the
                                // point advised for KeyUp. Removing the KeyUp handler afterwards
                                // sees helperCount 1 and falls through to the release.
                                if (helperCount > 1) {
                                    break;
                                }
                                // The last helper is gone, so the point is released and both
                                // fields are nulled. This returns the provider to its
                                // uninitialised state, and the next add calls Init again.
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            // No match at this index, so move on, bounded by the count read before
                            // the loop.
                            i = i + 1;
                        } while(i < helperCount);
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        }
        /// <summary>
        /// Same scheme as Click's add, storing the handler in the sink's DblClick slot.
        /// </summary>
        public event __ParetoChart_DblClickEventHandler DblClick {
        add {
            System.Threading.Monitor.Enter(this);
            try {
                if (m_ConnectionPoint == null) {
                    Init();
                }
                __ParetoChart_SinkHelper eventSinkHelper = new __ParetoChart_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(eventSinkHelper, out cookie);
                eventSinkHelper.m_dwCookie = cookie;
                // Only the DblClick slot is filled. The other slots stay null, which keeps this
                // helper from matching another event's remove.
                eventSinkHelper.m_DblClickDelegate = value;
                m_aEventSinkHelpers.Add(eventSinkHelper);
            } 
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        // Same scheme as Click's remove, matching on the DblClick delegate. Closing the connection
        // point still depends on the total sink count across all events.
        remove {
            System.Threading.Monitor.Enter(this);
            try {
                if (m_aEventSinkHelpers != null) {
                    int helperCount = m_aEventSinkHelpers.Count;
                    int i = 0;
                    if (0 < helperCount) {
                        do {
                            __ParetoChart_SinkHelper eventSinkHelper = (__ParetoChart_SinkHelper)m_aEventSinkHelpers[i];
                            // A helper can match only in the slot its own add filled, so a
                            // DblClick remove never unadvises a helper added for another event.
                            if (eventSinkHelper.m_DblClickDelegate != null && eventSinkHelper.m_DblClickDelegate.Equals(value) == true) {
                                m_aEventSinkHelpers.RemoveAt(i);
                                m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                                // helperCount counts every listed helper, so a lone DblClick
                                // helper alongside others keeps the point open.
                                if (helperCount > 1) {
                                    break;
                                }
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            i = i + 1;
                        } while(i < helperCount);
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        }
        /// <summary>
        /// Same scheme as Click's add, storing the handler in the Keydown slot.
        /// </summary>
        public event __ParetoChart_KeydownEventHandler Keydown {
        add {
            System.Threading.Monitor.Enter(this);
            try {
                if (m_ConnectionPoint == null) {
                    Init();
                }
                __ParetoChart_SinkHelper eventSinkHelper = new __ParetoChart_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(eventSinkHelper, out cookie);
                eventSinkHelper.m_dwCookie = cookie;
                // Only this slot is set on the new helper, so the Keydown remove below is the only
                // one that can find it.
                eventSinkHelper.m_KeydownDelegate = value;
                m_aEventSinkHelpers.Add(eventSinkHelper);
            } 
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        // Same scheme as Click's remove, matching on the Keydown delegate.
        remove {
            System.Threading.Monitor.Enter(this);
            try {
                if (m_aEventSinkHelpers != null) {
                    int helperCount = m_aEventSinkHelpers.Count;
                    int i = 0;
                    if (0 < helperCount) {
                        do {
                            __ParetoChart_SinkHelper eventSinkHelper = (__ParetoChart_SinkHelper)m_aEventSinkHelpers[i];
                            // Stops at the first equal Keydown delegate; a duplicate added earlier
                            // stays listed until a further remove.
                            if (eventSinkHelper.m_KeydownDelegate != null && eventSinkHelper.m_KeydownDelegate.Equals(value) == true) {
                                m_aEventSinkHelpers.RemoveAt(i);
                                m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                                if (helperCount > 1) {
                                    break;
                                }
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            i = i + 1;
                        } while(i < helperCount);
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        }
        /// <summary>
        /// Same scheme as Click's add, storing the handler in the KeyPress slot.
        /// </summary>
        public event __ParetoChart_KeyPressEventHandler KeyPress {
        add {
            System.Threading.Monitor.Enter(this);
            try {
                if (m_ConnectionPoint == null) {
                    Init();
                }
                __ParetoChart_SinkHelper eventSinkHelper = new __ParetoChart_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(eventSinkHelper, out cookie);
                eventSinkHelper.m_dwCookie = cookie;
                // The cookie is stored before the delegate, and both are set before the helper
                // joins the list that remove scans.
                eventSinkHelper.m_KeyPressDelegate = value;
                m_aEventSinkHelpers.Add(eventSinkHelper);
            } 
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        // Same scheme as Click's remove, matching on the KeyPress delegate.
        remove {
            System.Threading.Monitor.Enter(this);
            try {
                if (m_aEventSinkHelpers != null) {
                    int helperCount = m_aEventSinkHelpers.Count;
                    int i = 0;
                    if (0 < helperCount) {
                        do {
                            __ParetoChart_SinkHelper eventSinkHelper = (__ParetoChart_SinkHelper)m_aEventSinkHelpers[i];
                            // Matching uses this event's slot alone, so a handler added for
                            // KeyPress cannot be removed through another event.
                            if (eventSinkHelper.m_KeyPressDelegate != null && eventSinkHelper.m_KeyPressDelegate.Equals(value) == true) {
                                m_aEventSinkHelpers.RemoveAt(i);
                                m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                                if (helperCount > 1) {
                                    break;
                                }
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            i = i + 1;
                        } while(i < helperCount);
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        }
        /// <summary>
        /// Same scheme as Click's add, storing the handler in the KeyUp slot.
        /// </summary>
        public event __ParetoChart_KeyUpEventHandler KeyUp {
        add {
            System.Threading.Monitor.Enter(this);
            try {
                if (m_ConnectionPoint == null) {
                    Init();
                }
                __ParetoChart_SinkHelper eventSinkHelper = new __ParetoChart_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(eventSinkHelper, out cookie);
                eventSinkHelper.m_dwCookie = cookie;
                // Same pattern as the other adds: one helper per handler, and its KeyUp slot is
                // the only one that is filled.
                eventSinkHelper.m_KeyUpDelegate = value;
                m_aEventSinkHelpers.Add(eventSinkHelper);
            } 
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        // Same scheme as Click's remove, matching on the KeyUp delegate.
        remove {
            System.Threading.Monitor.Enter(this);
            try {
                if (m_aEventSinkHelpers != null) {
                    int helperCount = m_aEventSinkHelpers.Count;
                    int i = 0;
                    if (0 < helperCount) {
                        do {
                            __ParetoChart_SinkHelper eventSinkHelper = (__ParetoChart_SinkHelper)m_aEventSinkHelpers[i];
                            if (eventSinkHelper.m_KeyUpDelegate != null && eventSinkHelper.m_KeyUpDelegate.Equals(value) == true) {
                                m_aEventSinkHelpers.RemoveAt(i);
                                m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                                // Releasing the point here would cut off helpers still listed for
                                // other events, so the point is released only when the count was
                                // 1.
                                if (helperCount > 1) {
                                    break;
                                }
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            i = i + 1;
                        } while(i < helperCount);
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        }
        /// <summary>
        /// Only stores the container; nothing is looked up or advised until the first handler is
        /// added. The cast throws if the object lacks IConnectionPointContainer, so construction
        /// fails before any sink exists.
        /// </summary>
        public __ParetoChart_EventProvider(System.Object container) {
            m_ConnectionPointContainer = ( System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)container;
        }
    
        /// <summary>
        /// Unadvises every sink still on the connection point and releases the point. Dispose
        /// calls it, and so does the finalizer when Dispose was never called; a failure here (the
        /// control already gone) is dropped, since nothing is left to clean up.
        /// </summary>
        private void ReleaseEventSinks() {
            System.Threading.Monitor.Enter(this);
            try {
                // The point is null when nothing was ever added or when the last remove already
                // released it. In those cases the list is null too, and this check keeps it from
                // being read.
                if (m_ConnectionPoint != null) {
                    int helperCount = m_aEventSinkHelpers.Count;
                    // Every helper still listed holds a live cookie, whichever event it serves, so
                    // all are unadvised before the single release of the point.
                    for (int i = 0; i < helperCount; i++) {
                        __ParetoChart_SinkHelper eventSinkHelper = (__ParetoChart_SinkHelper)m_aEventSinkHelpers[i];
                        m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                    }
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                }
            }
            catch (System.Exception) {
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Reached only when Dispose was not called, because Dispose suppresses finalization. It
        /// takes the same lock as the accessors.
        /// </summary>
        ~__ParetoChart_EventProvider() {
            ReleaseEventSinks();
        }

        /// <summary>
        /// Runs the finalizer's cleanup directly, then suppresses finalization so the runtime does
        /// not run it a second time for this instance.
        /// </summary>
        public void Dispose() {
            ReleaseEventSinks();
            System.GC.SuppressFinalize(this);
        }
    }
    internal sealed partial class __ControlChart_EventProvider : __ControlChart_Event, System.IDisposable {
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        private System.Collections.ArrayList m_aEventSinkHelpers;
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
        /// <summary>
        /// Same lazy lookup as the other provider's Init, for the interface named by this class's
        /// own GUID. It runs under an add accessor's lock whenever the point is null.
        /// </summary>
        private void Init() {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint pConnectionPoint = null;
            System.Guid __uuid_of = new System.Guid(new byte[] {0xC8,0x9F,0xE3,0x0D,0x51,0xBA,0xA6,0x41,0x98,0x49,0x84,0x0D,0xFE,0x34,0xAF,0xA0});
            this.m_ConnectionPointContainer.FindConnectionPoint(ref __uuid_of, out pConnectionPoint);
            this.m_ConnectionPoint = pConnectionPoint;
            m_aEventSinkHelpers = new System.Collections.ArrayList();
        }
        /// <summary>
        /// Each add advises a new __ControlChart_SinkHelper on the shared point and keeps its
        /// cookie for the matching remove.
        /// </summary>
        public event __ControlChart_ClickEventHandler Click {
        add {
            System.Threading.Monitor.Enter(this);
            try {
                if (m_ConnectionPoint == null) {
                    Init();
                }
                __ControlChart_SinkHelper eventSinkHelper = new __ControlChart_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(eventSinkHelper, out cookie);
                eventSinkHelper.m_dwCookie = cookie;
                eventSinkHelper.m_ClickDelegate = value;
                m_aEventSinkHelpers.Add(eventSinkHelper);
            } 
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        // Removes only the first helper whose Click slot equals the handler. The count read at the
        // start spans all five events, so the point is released only when that helper was the only
        // one left.
        remove {
            System.Threading.Monitor.Enter(this);
            try {
                if (m_aEventSinkHelpers != null) {
                    int helperCount = m_aEventSinkHelpers.Count;
                    int i = 0;
                    if (0 < helperCount) {
                        do {
                            __ControlChart_SinkHelper eventSinkHelper = (__ControlChart_SinkHelper)m_aEventSinkHelpers[i];
                            if (eventSinkHelper.m_ClickDelegate != null && eventSinkHelper.m_ClickDelegate.Equals(value) == true) {
                                m_aEventSinkHelpers.RemoveAt(i);
                                m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                                if (helperCount > 1) {
                                    break;
                                }
                                // Nulling both fields after the release makes the next add run
                                // Init and build a fresh list.
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            i = i + 1;
                        } while(i < helperCount);
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        }
        /// <summary>
        /// Same as Click's add, using the DblClick slot.
        /// </summary>
        public event __ControlChart_DblClickEventHandler DblClick {
        add {
            System.Threading.Monitor.Enter(this);
            try {
                if (m_ConnectionPoint == null) {
                    Init();
                }
                __ControlChart_SinkHelper eventSinkHelper = new __ControlChart_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(eventSinkHelper, out cookie);
                eventSinkHelper.m_dwCookie = cookie;
                // Only the DblClick slot is set, so no other event's remove can match this helper.
                eventSinkHelper.m_DblClickDelegate = value;
                m_aEventSinkHelpers.Add(eventSinkHelper);
            } 
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        // Same as Click's remove, matching on the DblClick delegate.
        remove {
            System.Threading.Monitor.Enter(this);
            try {
                if (m_aEventSinkHelpers != null) {
                    int helperCount = m_aEventSinkHelpers.Count;
                    int i = 0;
                    if (0 < helperCount) {
                        do {
                            __ControlChart_SinkHelper eventSinkHelper = (__ControlChart_SinkHelper)m_aEventSinkHelpers[i];
                            if (eventSinkHelper.m_DblClickDelegate != null && eventSinkHelper.m_DblClickDelegate.Equals(value) == true) {
                                m_aEventSinkHelpers.RemoveAt(i);
                                m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                                if (helperCount > 1) {
                                    break;
                                }
                                // Reached only when helperCount was 1, meaning this helper was the
                                // sole subscription of any kind.
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            i = i + 1;
                        } while(i < helperCount);
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        }
        /// <summary>
        /// Same as Click's add, using the Keydown slot.
        /// </summary>
        public event __ControlChart_KeydownEventHandler Keydown {
        add {
            System.Threading.Monitor.Enter(this);
            try {
                if (m_ConnectionPoint == null) {
                    Init();
                }
                __ControlChart_SinkHelper eventSinkHelper = new __ControlChart_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(eventSinkHelper, out cookie);
                eventSinkHelper.m_dwCookie = cookie;
                // The helper is listed only after Advise returns, so a failed Advise leaves the
                // list unchanged.
                eventSinkHelper.m_KeydownDelegate = value;
                m_aEventSinkHelpers.Add(eventSinkHelper);
            } 
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        // Same as Click's remove, matching on the Keydown delegate.
        remove {
            System.Threading.Monitor.Enter(this);
            try {
                if (m_aEventSinkHelpers != null) {
                    int helperCount = m_aEventSinkHelpers.Count;
                    int i = 0;
                    if (0 < helperCount) {
                        do {
                            __ControlChart_SinkHelper eventSinkHelper = (__ControlChart_SinkHelper)m_aEventSinkHelpers[i];
                            // The null check skips helpers added for other events, whose Keydown
                            // slot was never filled.
                            if (eventSinkHelper.m_KeydownDelegate != null && eventSinkHelper.m_KeydownDelegate.Equals(value) == true) {
                                m_aEventSinkHelpers.RemoveAt(i);
                                m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                                if (helperCount > 1) {
                                    break;
                                }
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            i = i + 1;
                        } while(i < helperCount);
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        }
        /// <summary>
        /// Same as Click's add, using the KeyPress slot.
        /// </summary>
        public event __ControlChart_KeyPressEventHandler KeyPress {
        add {
            System.Threading.Monitor.Enter(this);
            try {
                if (m_ConnectionPoint == null) {
                    Init();
                }
                __ControlChart_SinkHelper eventSinkHelper = new __ControlChart_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(eventSinkHelper, out cookie);
                eventSinkHelper.m_dwCookie = cookie;
                // Same one-helper-per-handler scheme; adding the same KeyPress handler twice needs
                // two removes.
                eventSinkHelper.m_KeyPressDelegate = value;
                m_aEventSinkHelpers.Add(eventSinkHelper);
            } 
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        // Same as Click's remove, matching on the KeyPress delegate.
        remove {
            System.Threading.Monitor.Enter(this);
            try {
                if (m_aEventSinkHelpers != null) {
                    int helperCount = m_aEventSinkHelpers.Count;
                    int i = 0;
                    if (0 < helperCount) {
                        do {
                            __ControlChart_SinkHelper eventSinkHelper = (__ControlChart_SinkHelper)m_aEventSinkHelpers[i];
                            // Only the first equal KeyPress delegate, in add order, is unadvised
                            // on each remove.
                            if (eventSinkHelper.m_KeyPressDelegate != null && eventSinkHelper.m_KeyPressDelegate.Equals(value) == true) {
                                m_aEventSinkHelpers.RemoveAt(i);
                                m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                                if (helperCount > 1) {
                                    break;
                                }
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            i = i + 1;
                        } while(i < helperCount);
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        }
        /// <summary>
        /// Same as Click's add, using the KeyUp slot.
        /// </summary>
        public event __ControlChart_KeyUpEventHandler KeyUp {
        add {
            System.Threading.Monitor.Enter(this);
            try {
                if (m_ConnectionPoint == null) {
                    Init();
                }
                __ControlChart_SinkHelper eventSinkHelper = new __ControlChart_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(eventSinkHelper, out cookie);
                eventSinkHelper.m_dwCookie = cookie;
                // Same one-helper-per-handler scheme, filling only the KeyUp slot.
                eventSinkHelper.m_KeyUpDelegate = value;
                m_aEventSinkHelpers.Add(eventSinkHelper);
            } 
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        // Same as Click's remove, matching on the KeyUp delegate.
        remove {
            System.Threading.Monitor.Enter(this);
            try {
                if (m_aEventSinkHelpers != null) {
                    int helperCount = m_aEventSinkHelpers.Count;
                    int i = 0;
                    if (0 < helperCount) {
                        do {
                            __ControlChart_SinkHelper eventSinkHelper = (__ControlChart_SinkHelper)m_aEventSinkHelpers[i];
                            // Matching uses the KeyUp slot alone, as in the other removes.
                            if (eventSinkHelper.m_KeyUpDelegate != null && eventSinkHelper.m_KeyUpDelegate.Equals(value) == true) {
                                m_aEventSinkHelpers.RemoveAt(i);
                                m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                                if (helperCount > 1) {
                                    break;
                                }
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            i = i + 1;
                        } while(i < helperCount);
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        }
        /// <summary>
        /// Only stores the container; the cast throws if the object lacks
        /// IConnectionPointContainer, and no lookup happens until the first add.
        /// </summary>
        public __ControlChart_EventProvider(System.Object container) {
            m_ConnectionPointContainer = ( System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)container;
        }
    
        /// <summary>
        /// Unadvises every sink still on the connection point and releases the point. Dispose
        /// calls it, and so does the finalizer when Dispose was never called; a failure here (the
        /// control already gone) is dropped, since nothing is left to clean up.
        /// </summary>
        private void ReleaseEventSinks() {
            System.Threading.Monitor.Enter(this);
            try {
                // Skips the unadvise loop when nothing was added or the last remove already
                // released the point; the list is null in those states.
                if (m_ConnectionPoint != null) {
                    int helperCount = m_aEventSinkHelpers.Count;
                    // Every listed helper is unadvised by its cookie before the single release
                    // below.
                    for (int i = 0; i < helperCount; i++) {
                        __ControlChart_SinkHelper eventSinkHelper = (__ControlChart_SinkHelper)m_aEventSinkHelpers[i];
                        m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                    }
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                }
            }
            catch (System.Exception) {
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Runs only when Dispose was not called, and takes the same lock as the accessors.
        /// </summary>
        ~__ControlChart_EventProvider() {
            ReleaseEventSinks();
        }

        /// <summary>
        /// Runs the finalizer's cleanup directly, then suppresses finalization so the same cleanup
        /// does not run again on the finalizer thread.
        /// </summary>
        public void Dispose() {
            ReleaseEventSinks();
            System.GC.SuppressFinalize(this);
        }
    }
}
