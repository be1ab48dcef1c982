/*
 * Connects .NET event handlers to a COM event source through one shared connection point. Each
 * add_ method creates its own sink helper, registers it with Advise, stores the returned cookie
 * and the handler in that helper, and appends the helper to a shared list. Each remove_ method
 * scans that list for the first helper whose field for the same event equals the handler, removes
 * it, and calls Unadvise with its cookie. When the removed helper was the only one left, the
 * connection point is released and both shared fields are set to null, so the next add_ goes
 * through Init again. Every method does its work while holding the monitor on this instance.
 */
namespace QUAREVIA {
    using System;
    
    
    internal sealed partial class _ICQGCELEvents_EventProvider : _ICQGCELEvents_Event, System.IDisposable {
        /// <summary>
        /// Subscribes h for RangeBarsInserted by giving it its own sink helper and its own Advise
        /// connection. Adding the same handler twice therefore yields two helpers with two cookies,
        /// and it takes two removals to undo. Init runs first only when no connection point is
        /// held, which is the state both before any add and after the last remove.
        /// </summary>
        public void add_RangeBarsInserted(QUAREVIA._ICQGCELEvents_RangeBarsInsertedEventHandler h) {
            QUAREVIA._ICQGCELEvents_SinkHelper sh;
            int cookie;
            bool lockTaken = false;
            try {
                // The lock on this instance serialises every add_ and remove_ method in this
                // class, because all of them share m_ConnectionPoint and m_aEventSinkHelpers. The
                // ref lockTaken overload lets the finally block know whether Exit is owed.
                System.Threading.Monitor.Enter(this, ref lockTaken);
                // The code after this branch dereferences both m_ConnectionPoint and
                // m_aEventSinkHelpers, so Init must leave both non-null. Otherwise the Advise call
                // or the Add call below throws NullReferenceException.
                if ((m_ConnectionPoint == null)) {
                    Init();
                }
                // A new helper is created on every call, even for a handler that is already
                // subscribed.
                sh = new QUAREVIA._ICQGCELEvents_SinkHelper();
                cookie = 0;
                // Advise hands the sink to the COM source and returns a cookie that identifies
                // this one connection. If Advise throws, nothing has been added to the list yet,
                // and the finally block still releases the lock.
                m_ConnectionPoint.Advise(sh, out cookie);
                // The cookie is kept in the helper because it is the only key Unadvise accepts
                // when this handler is later removed.
                sh.m_dwCookie = cookie;
                // Each helper carries the handler in the field for one event. The remove_ methods
                // for other events check their own field for null before comparing, so a helper
                // whose field for that event is unset is passed over.
                sh.m_RangeBarsInsertedDelegate = h;
                // The helper is appended only after Advise has succeeded, so every helper in the
                // list holds a cookie returned by Advise.
                m_aEventSinkHelpers.Add(sh);
            }
            finally {
                // Exit runs only if Enter actually acquired the lock. Calling Exit on a monitor
                // that is not held would throw SynchronizationLockException and hide the original
                // exception.
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// Unsubscribes the first helper whose RangeBarsInserted delegate equals h under
        /// Delegate.Equals, which compares target and method. A separately built delegate over the
        /// same method and instance therefore still matches. A null or unknown h matches nothing,
        /// and the call changes nothing. Each call removes at most one helper, undoing one earlier
        /// add.
        /// </summary>
        public void remove_RangeBarsInserted(QUAREVIA._ICQGCELEvents_RangeBarsInsertedEventHandler h) {
            int cnt;
            int i;
            QUAREVIA._ICQGCELEvents_SinkHelper sh;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                // The list is null once the last handler has been removed, and then there is
                // nothing to disconnect.
                if ((m_aEventSinkHelpers != null)) {
                    // cnt holds the count before removal. The test below uses it to tell whether
                    // the list is about to become empty.
                    cnt = m_aEventSinkHelpers.Count;
                    // The loop exits by break right after a RemoveAt, so the shifted indices and
                    // the stale cnt are never used for another pass.
                    for (i = 0; (i < cnt); i = (i + 1)) {
                        sh = ((QUAREVIA._ICQGCELEvents_SinkHelper)(m_aEventSinkHelpers[i]));
                        if (((sh.m_RangeBarsInsertedDelegate != null) 
                                    && sh.m_RangeBarsInsertedDelegate.Equals(h))) {
                            // The helper leaves the list before Unadvise is called. If Unadvise
                            // throws, the helper is already out of the list, and the lock is still
                            // released in finally.
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(sh.m_dwCookie);
                            // Worked example: with three helpers and h at index 1, cnt is 3. The
                            // helper is removed and unadvised, and the loop breaks, leaving two
                            // helpers and an open connection point. With one helper, cnt is 1, so
                            // execution falls through to the teardown below.
                            if ((cnt > 1)) {
                                break;
                            }
                            // Teardown after the last helper is gone. Releasing the runtime
                            // callable wrapper and nulling both fields makes the next add_ call
                            // Init again instead of reusing the released object.
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            // The list is dropped rather than cleared, and the next add_ relies on
                            // Init to supply a new one.
                            m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// Follows the same sequence as add_RangeBarsInserted but stores h in the RangeBarsRemoved
        /// field. Because the connection point and the list are shared, it is torn down only when
        /// the list empties, whatever events the remaining helpers serve.
        /// </summary>
        public void add_RangeBarsRemoved(QUAREVIA._ICQGCELEvents_RangeBarsRemovedEventHandler h) {
            QUAREVIA._ICQGCELEvents_SinkHelper sh;
            int cookie;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((m_ConnectionPoint == null)) {
                    Init();
                }
                sh = new QUAREVIA._ICQGCELEvents_SinkHelper();
                cookie = 0;
                // A fresh Advise is made here even when other handlers are already connected, so
                // connections are never shared between helpers.
                m_ConnectionPoint.Advise(sh, out cookie);
                sh.m_dwCookie = cookie;
                sh.m_RangeBarsRemovedDelegate = h;
                m_aEventSinkHelpers.Add(sh);
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// Mirrors remove_RangeBarsInserted but matches on m_RangeBarsRemovedDelegate. Example: the
        /// list holds an IsReady helper at index 0 and a RangeBarsRemoved helper at index 1. Index
        /// 0 is passed over as long as its RangeBarsRemoved field is unset. Index 1 matches with
        /// cnt 2, so the connection point stays open for the IsReady helper.
        /// </summary>
        public void remove_RangeBarsRemoved(QUAREVIA._ICQGCELEvents_RangeBarsRemovedEventHandler h) {
            int cnt;
            int i;
            QUAREVIA._ICQGCELEvents_SinkHelper sh;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((m_aEventSinkHelpers != null)) {
                    cnt = m_aEventSinkHelpers.Count;
                    for (i = 0; (i < cnt); i = (i + 1)) {
                        sh = ((QUAREVIA._ICQGCELEvents_SinkHelper)(m_aEventSinkHelpers[i]));
                        if (((sh.m_RangeBarsRemovedDelegate != null) 
                                    && sh.m_RangeBarsRemovedDelegate.Equals(h))) {
                            m_aEventSinkHelpers.RemoveAt(i);
                            // Unadvise drops only the connection that matches this helper's
                            // cookie; the other helpers stay advised.
                            m_ConnectionPoint.Unadvise(sh.m_dwCookie);
                            if ((cnt > 1)) {
                                break;
                            }
                            // This line is reached only when cnt was 1, meaning this was the final
                            // subscription for any event on the source.
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// Subscribes h for TicksRemoved. If Init or Advise throws, no helper is stored and the
        /// list keeps its earlier contents.
        /// </summary>
        public void add_TicksRemoved(QUAREVIA._ICQGCELEvents_TicksRemovedEventHandler h) {
            QUAREVIA._ICQGCELEvents_SinkHelper sh;
            int cookie;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((m_ConnectionPoint == null)) {
                    Init();
                }
                sh = new QUAREVIA._ICQGCELEvents_SinkHelper();
                cookie = 0;
                // The out cookie written by Advise overwrites the zero set above before it is
                // stored anywhere.
                m_ConnectionPoint.Advise(sh, out cookie);
                sh.m_dwCookie = cookie;
                sh.m_TicksRemovedDelegate = h;
                m_aEventSinkHelpers.Add(sh);
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// Removes one TicksRemoved subscription equal to h. If the list exists but is empty, cnt
        /// is 0, the loop body never runs, and the connection point is left as it is.
        /// </summary>
        public void remove_TicksRemoved(QUAREVIA._ICQGCELEvents_TicksRemovedEventHandler h) {
            int cnt;
            int i;
            QUAREVIA._ICQGCELEvents_SinkHelper sh;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((m_aEventSinkHelpers != null)) {
                    cnt = m_aEventSinkHelpers.Count;
                    for (i = 0; (i < cnt); i = (i + 1)) {
                        sh = ((QUAREVIA._ICQGCELEvents_SinkHelper)(m_aEventSinkHelpers[i]));
                        if (((sh.m_TicksRemovedDelegate != null) 
                                    && sh.m_TicksRemovedDelegate.Equals(h))) {
                            m_aEventSinkHelpers.RemoveAt(i);
                            // Unadvise uses the cookie that add_TicksRemoved recorded for this
                            // very helper, so only that connection is dropped.
                            m_ConnectionPoint.Unadvise(sh.m_dwCookie);
                            if ((cnt > 1)) {
                                break;
                            }
                            // The connection point is released under the same lock the add_
                            // methods take, so no add_ can call Advise on it partway through
                            // teardown.
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// Subscribes h for LineTimeChanged through the same shared connection point. The first
        /// add_ of any event made while m_ConnectionPoint is null pays for Init.
        /// </summary>
        public void add_LineTimeChanged(QUAREVIA._ICQGCELEvents_LineTimeChangedEventHandler h) {
            QUAREVIA._ICQGCELEvents_SinkHelper sh;
            int cookie;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((m_ConnectionPoint == null)) {
                    Init();
                }
                sh = new QUAREVIA._ICQGCELEvents_SinkHelper();
                cookie = 0;
                m_ConnectionPoint.Advise(sh, out cookie);
                sh.m_dwCookie = cookie;
                sh.m_LineTimeChangedDelegate = h;
                m_aEventSinkHelpers.Add(sh);
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// Removes the first matching LineTimeChanged helper. Because the scan stops at the first
        /// match, two subscriptions of the same handler need two calls. The helper added earlier
        /// goes first, since add_ appends to the end.
        /// </summary>
        public void remove_LineTimeChanged(QUAREVIA._ICQGCELEvents_LineTimeChangedEventHandler h) {
            int cnt;
            int i;
            QUAREVIA._ICQGCELEvents_SinkHelper sh;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((m_aEventSinkHelpers != null)) {
                    cnt = m_aEventSinkHelpers.Count;
                    for (i = 0; (i < cnt); i = (i + 1)) {
                        sh = ((QUAREVIA._ICQGCELEvents_SinkHelper)(m_aEventSinkHelpers[i]));
                        if (((sh.m_LineTimeChangedDelegate != null) 
                                    && sh.m_LineTimeChangedDelegate.Equals(h))) {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(sh.m_dwCookie);
                            // Example: after two adds of one handler and one remove, cnt was 2 on
                            // that call, so this break keeps the remaining helper connected.
                            if ((cnt > 1)) {
                                break;
                            }
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// Subscribes h for GWConnectionStatusChanged. The monitor is held across Init and Advise,
        /// so two threads adding at once cannot both see a null connection point and both run Init.
        /// </summary>
        public void add_GWConnectionStatusChanged(QUAREVIA._ICQGCELEvents_GWConnectionStatusChangedEventHandler h) {
            QUAREVIA._ICQGCELEvents_SinkHelper sh;
            int cookie;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((m_ConnectionPoint == null)) {
                    Init();
                }
                sh = new QUAREVIA._ICQGCELEvents_SinkHelper();
                cookie = 0;
                m_ConnectionPoint.Advise(sh, out cookie);
                sh.m_dwCookie = cookie;
                // Only the GWConnectionStatusChanged field of this helper is assigned here.
                sh.m_GWConnectionStatusChangedDelegate = h;
                m_aEventSinkHelpers.Add(sh);
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// Removes one GWConnectionStatusChanged subscription. The null test before Equals skips
        /// helpers whose field for this event is unset and avoids calling Equals on a null
        /// delegate.
        /// </summary>
        public void remove_GWConnectionStatusChanged(QUAREVIA._ICQGCELEvents_GWConnectionStatusChangedEventHandler h) {
            int cnt;
            int i;
            QUAREVIA._ICQGCELEvents_SinkHelper sh;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((m_aEventSinkHelpers != null)) {
                    cnt = m_aEventSinkHelpers.Count;
                    for (i = 0; (i < cnt); i = (i + 1)) {
                        sh = ((QUAREVIA._ICQGCELEvents_SinkHelper)(m_aEventSinkHelpers[i]));
                        if (((sh.m_GWConnectionStatusChangedDelegate != null) 
                                    && sh.m_GWConnectionStatusChangedDelegate.Equals(h))) {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(sh.m_dwCookie);
                            if ((cnt > 1)) {
                                break;
                            }
                            // ReleaseComObject lowers the wrapper's reference count. The field is
                            // nulled next, so this instance does not touch the released wrapper
                            // again.
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// Subscribes h for DataConnectionStatusChanged. The helper keeps a reference to h until a
        /// matching remove_ call takes the helper out of the list and unadvises it.
        /// </summary>
        public void add_DataConnectionStatusChanged(QUAREVIA._ICQGCELEvents_DataConnectionStatusChangedEventHandler h) {
            QUAREVIA._ICQGCELEvents_SinkHelper sh;
            int cookie;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((m_ConnectionPoint == null)) {
                    Init();
                }
                sh = new QUAREVIA._ICQGCELEvents_SinkHelper();
                cookie = 0;
                m_ConnectionPoint.Advise(sh, out cookie);
                sh.m_dwCookie = cookie;
                sh.m_DataConnectionStatusChangedDelegate = h;
                m_aEventSinkHelpers.Add(sh);
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// Removes one DataConnectionStatusChanged subscription. A handler that was never added
        /// here, or was already removed, leaves the list and the connection point untouched.
        /// </summary>
        public void remove_DataConnectionStatusChanged(QUAREVIA._ICQGCELEvents_DataConnectionStatusChangedEventHandler h) {
            int cnt;
            int i;
            QUAREVIA._ICQGCELEvents_SinkHelper sh;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((m_aEventSinkHelpers != null)) {
                    cnt = m_aEventSinkHelpers.Count;
                    for (i = 0; (i < cnt); i = (i + 1)) {
                        sh = ((QUAREVIA._ICQGCELEvents_SinkHelper)(m_aEventSinkHelpers[i]));
                        if (((sh.m_DataConnectionStatusChangedDelegate != null) 
                                    && sh.m_DataConnectionStatusChangedDelegate.Equals(h))) {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(sh.m_dwCookie);
                            if ((cnt > 1)) {
                                break;
                            }
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            // Once both fields are null, a later remove_ call does nothing and a
                            // later add_ calls Init.
                            m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// Subscribes h for InstrumentSubscribed. Every add_ method follows one order: ensure a
        /// connection point, create the helper, Advise, record the cookie and handler, then append.
        /// Appending before Advise would put a helper without a cookie into the list.
        /// </summary>
        public void add_InstrumentSubscribed(QUAREVIA._ICQGCELEvents_InstrumentSubscribedEventHandler h) {
            QUAREVIA._ICQGCELEvents_SinkHelper sh;
            int cookie;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((m_ConnectionPoint == null)) {
                    Init();
                }
                sh = new QUAREVIA._ICQGCELEvents_SinkHelper();
                cookie = 0;
                m_ConnectionPoint.Advise(sh, out cookie);
                sh.m_dwCookie = cookie;
                sh.m_InstrumentSubscribedDelegate = h;
                m_aEventSinkHelpers.Add(sh);
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// Removes one InstrumentSubscribed subscription. Example: in list [A, B], only B's
        /// InstrumentSubscribed field equals h. At i=0 the test fails; at i=1 it matches,
        /// RemoveAt(1) leaves [A], and Unadvise takes B's cookie. Because cnt 2 is greater than 1,
        /// the loop breaks.
        /// </summary>
        public void remove_InstrumentSubscribed(QUAREVIA._ICQGCELEvents_InstrumentSubscribedEventHandler h) {
            int cnt;
            int i;
            QUAREVIA._ICQGCELEvents_SinkHelper sh;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((m_aEventSinkHelpers != null)) {
                    cnt = m_aEventSinkHelpers.Count;
                    for (i = 0; (i < cnt); i = (i + 1)) {
                        sh = ((QUAREVIA._ICQGCELEvents_SinkHelper)(m_aEventSinkHelpers[i]));
                        if (((sh.m_InstrumentSubscribedDelegate != null) 
                                    && sh.m_InstrumentSubscribedDelegate.Equals(h))) {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(sh.m_dwCookie);
                            if ((cnt > 1)) {
                                break;
                            }
                            // This teardown is reached only when the list held exactly the helper
                            // just removed.
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// Subscribes h for InstrumentChanged. The lock is taken on this, so outside code that
        /// locks the same instance also blocks subscriptions.
        /// </summary>
        public void add_InstrumentChanged(QUAREVIA._ICQGCELEvents_InstrumentChangedEventHandler h) {
            QUAREVIA._ICQGCELEvents_SinkHelper sh;
            int cookie;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((m_ConnectionPoint == null)) {
                    Init();
                }
                sh = new QUAREVIA._ICQGCELEvents_SinkHelper();
                cookie = 0;
                m_ConnectionPoint.Advise(sh, out cookie);
                sh.m_dwCookie = cookie;
                // Only the InstrumentChanged field is assigned here. The remove_InstrumentChanged
                // scan finds this helper through that field.
                sh.m_InstrumentChangedDelegate = h;
                m_aEventSinkHelpers.Add(sh);
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// Removes one InstrumentChanged subscription. Comparing with Equals finds an equal
        /// delegate instance built separately, not only the same reference.
        /// </summary>
        public void remove_InstrumentChanged(QUAREVIA._ICQGCELEvents_InstrumentChangedEventHandler h) {
            int cnt;
            int i;
            QUAREVIA._ICQGCELEvents_SinkHelper sh;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((m_aEventSinkHelpers != null)) {
                    cnt = m_aEventSinkHelpers.Count;
                    for (i = 0; (i < cnt); i = (i + 1)) {
                        sh = ((QUAREVIA._ICQGCELEvents_SinkHelper)(m_aEventSinkHelpers[i]));
                        if (((sh.m_InstrumentChangedDelegate != null) 
                                    && sh.m_InstrumentChangedDelegate.Equals(h))) {
                            m_aEventSinkHelpers.RemoveAt(i);
                            // Unadvise runs after RemoveAt. If it throws, the exception leaves the
                            // method with the helper already out of the list and the lock
                            // released.
                            m_ConnectionPoint.Unadvise(sh.m_dwCookie);
                            if ((cnt > 1)) {
                                break;
                            }
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// Subscribes h for InstrumentDOMChanged. Because each successful add appends one helper
        /// and each removal takes one out, the list length equals the number of live subscriptions
        /// across all events. The remove_ methods test that length to decide on teardown.
        /// </summary>
        public void add_InstrumentDOMChanged(QUAREVIA._ICQGCELEvents_InstrumentDOMChangedEventHandler h) {
            QUAREVIA._ICQGCELEvents_SinkHelper sh;
            int cookie;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((m_ConnectionPoint == null)) {
                    Init();
                }
                sh = new QUAREVIA._ICQGCELEvents_SinkHelper();
                cookie = 0;
                m_ConnectionPoint.Advise(sh, out cookie);
                sh.m_dwCookie = cookie;
                sh.m_InstrumentDOMChangedDelegate = h;
                m_aEventSinkHelpers.Add(sh);
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// Removes one InstrumentDOMChanged subscription. When it was the last subscription of any
        /// kind, the connection to the source is dropped entirely.
        /// </summary>
        public void remove_InstrumentDOMChanged(QUAREVIA._ICQGCELEvents_InstrumentDOMChangedEventHandler h) {
            int cnt;
            int i;
            QUAREVIA._ICQGCELEvents_SinkHelper sh;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((m_aEventSinkHelpers != null)) {
                    cnt = m_aEventSinkHelpers.Count;
                    for (i = 0; (i < cnt); i = (i + 1)) {
                        sh = ((QUAREVIA._ICQGCELEvents_SinkHelper)(m_aEventSinkHelpers[i]));
                        if (((sh.m_InstrumentDOMChangedDelegate != null) 
                                    && sh.m_InstrumentDOMChangedDelegate.Equals(h))) {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(sh.m_dwCookie);
                            if ((cnt > 1)) {
                                break;
                            }
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// Subscribes h for AccountChanged, sharing the connection point with the helpers of every
        /// other event.
        /// </summary>
        public void add_AccountChanged(QUAREVIA._ICQGCELEvents_AccountChangedEventHandler h) {
            QUAREVIA._ICQGCELEvents_SinkHelper sh;
            int cookie;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((m_ConnectionPoint == null)) {
                    Init();
                }
                sh = new QUAREVIA._ICQGCELEvents_SinkHelper();
                cookie = 0;
                m_ConnectionPoint.Advise(sh, out cookie);
                sh.m_dwCookie = cookie;
                // The handler is stored after the cookie and before the append, so a helper in the
                // list always carries both.
                sh.m_AccountChangedDelegate = h;
                m_aEventSinkHelpers.Add(sh);
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// Removes one AccountChanged subscription. With a single helper in the list and h
        /// matching, cnt is 1, so after Unadvise the connection point is released and both fields
        /// become null.
        /// </summary>
        public void remove_AccountChanged(QUAREVIA._ICQGCELEvents_AccountChangedEventHandler h) {
            int cnt;
            int i;
            QUAREVIA._ICQGCELEvents_SinkHelper sh;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((m_aEventSinkHelpers != null)) {
                    cnt = m_aEventSinkHelpers.Count;
                    for (i = 0; (i < cnt); i = (i + 1)) {
                        sh = ((QUAREVIA._ICQGCELEvents_SinkHelper)(m_aEventSinkHelpers[i]));
                        if (((sh.m_AccountChangedDelegate != null) 
                                    && sh.m_AccountChangedDelegate.Equals(h))) {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(sh.m_dwCookie);
                            if ((cnt > 1)) {
                                break;
                            }
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// Subscribes h for IsReady. Calling it after the last remove_ of any event rebuilds the
        /// connection point through Init, because that remove_ left m_ConnectionPoint null.
        /// </summary>
        public void add_IsReady(QUAREVIA._ICQGCELEvents_IsReadyEventHandler h) {
            QUAREVIA._ICQGCELEvents_SinkHelper sh;
            int cookie;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((m_ConnectionPoint == null)) {
                    Init();
                }
                sh = new QUAREVIA._ICQGCELEvents_SinkHelper();
                cookie = 0;
                m_ConnectionPoint.Advise(sh, out cookie);
                sh.m_dwCookie = cookie;
                // This assignment gives remove_IsReady the value it compares with Equals.
                sh.m_IsReadyDelegate = h;
                m_aEventSinkHelpers.Add(sh);
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// Removes one IsReady subscription. If h was never subscribed, the loop runs to cnt
        /// without a match and both fields stay as they were.
        /// </summary>
        public void remove_IsReady(QUAREVIA._ICQGCELEvents_IsReadyEventHandler h) {
            int cnt;
            int i;
            QUAREVIA._ICQGCELEvents_SinkHelper sh;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((m_aEventSinkHelpers != null)) {
                    cnt = m_aEventSinkHelpers.Count;
                    for (i = 0; (i < cnt); i = (i + 1)) {
                        sh = ((QUAREVIA._ICQGCELEvents_SinkHelper)(m_aEventSinkHelpers[i]));
                        if (((sh.m_IsReadyDelegate != null) 
                                    && sh.m_IsReadyDelegate.Equals(h))) {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(sh.m_dwCookie);
                            if ((cnt > 1)) {
                                break;
                            }
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// Subscribes h for OnIdle with its own helper and cookie, as every add_ method here does.
        /// </summary>
        public void add_OnIdle(QUAREVIA._ICQGCELEvents_OnIdleEventHandler h) {
            QUAREVIA._ICQGCELEvents_SinkHelper sh;
            int cookie;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((m_ConnectionPoint == null)) {
                    Init();
                }
                sh = new QUAREVIA._ICQGCELEvents_SinkHelper();
                cookie = 0;
                m_ConnectionPoint.Advise(sh, out cookie);
                sh.m_dwCookie = cookie;
                sh.m_OnIdleDelegate = h;
                m_aEventSinkHelpers.Add(sh);
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// Removes the earliest-added OnIdle helper equal to h; any later duplicates stay
        /// connected.
        /// </summary>
        public void remove_OnIdle(QUAREVIA._ICQGCELEvents_OnIdleEventHandler h) {
            int cnt;
            int i;
            QUAREVIA._ICQGCELEvents_SinkHelper sh;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((m_aEventSinkHelpers != null)) {
                    cnt = m_aEventSinkHelpers.Count;
                    for (i = 0; (i < cnt); i = (i + 1)) {
                        sh = ((QUAREVIA._ICQGCELEvents_SinkHelper)(m_aEventSinkHelpers[i]));
                        if (((sh.m_OnIdleDelegate != null) 
                                    && sh.m_OnIdleDelegate.Equals(h))) {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(sh.m_dwCookie);
                            if ((cnt > 1)) {
                                break;
                            }
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// Subscribes h for DataError. An exception from Advise reaches the caller after the lock
        /// is released, and no half-registered helper is kept.
        /// </summary>
        public void add_DataError(QUAREVIA._ICQGCELEvents_DataErrorEventHandler h) {
            QUAREVIA._ICQGCELEvents_SinkHelper sh;
            int cookie;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((m_ConnectionPoint == null)) {
                    Init();
                }
                sh = new QUAREVIA._ICQGCELEvents_SinkHelper();
                cookie = 0;
                m_ConnectionPoint.Advise(sh, out cookie);
                sh.m_dwCookie = cookie;
                // The helper is not yet in the list at this point, so the remove_ methods cannot
                // find it before the append below.
                sh.m_DataErrorDelegate = h;
                m_aEventSinkHelpers.Add(sh);
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// Removes one DataError subscription. Reading m_aEventSinkHelpers only inside the lock
        /// keeps the count and the items consistent with concurrent add_ calls.
        /// </summary>
        public void remove_DataError(QUAREVIA._ICQGCELEvents_DataErrorEventHandler h) {
            int cnt;
            int i;
            QUAREVIA._ICQGCELEvents_SinkHelper sh;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((m_aEventSinkHelpers != null)) {
                    cnt = m_aEventSinkHelpers.Count;
                    for (i = 0; (i < cnt); i = (i + 1)) {
                        sh = ((QUAREVIA._ICQGCELEvents_SinkHelper)(m_aEventSinkHelpers[i]));
                        if (((sh.m_DataErrorDelegate != null) 
                                    && sh.m_DataErrorDelegate.Equals(h))) {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(sh.m_dwCookie);
                            if ((cnt > 1)) {
                                break;
                            }
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// Subscribes h for CELStarted through the shared connection point, running Init first if
        /// none is held.
        /// </summary>
        public void add_CELStarted(QUAREVIA._ICQGCELEvents_CELStartedEventHandler h) {
            QUAREVIA._ICQGCELEvents_SinkHelper sh;
            int cookie;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((m_ConnectionPoint == null)) {
                    Init();
                }
                sh = new QUAREVIA._ICQGCELEvents_SinkHelper();
                cookie = 0;
                m_ConnectionPoint.Advise(sh, out cookie);
                sh.m_dwCookie = cookie;
                // Only the CELStarted field is set; the helper's cookie was recorded just above.
                sh.m_CELStartedDelegate = h;
                m_aEventSinkHelpers.Add(sh);
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// Removes one CELStarted subscription. Example: with three subscriptions for three
        /// different events, removing the CELStarted one sees cnt 3 and breaks, leaving two helpers
        /// and an open connection point.
        /// </summary>
        public void remove_CELStarted(QUAREVIA._ICQGCELEvents_CELStartedEventHandler h) {
            int cnt;
            int i;
            QUAREVIA._ICQGCELEvents_SinkHelper sh;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((m_aEventSinkHelpers != null)) {
                    cnt = m_aEventSinkHelpers.Count;
                    for (i = 0; (i < cnt); i = (i + 1)) {
                        sh = ((QUAREVIA._ICQGCELEvents_SinkHelper)(m_aEventSinkHelpers[i]));
                        if (((sh.m_CELStartedDelegate != null) 
                                    && sh.m_CELStartedDelegate.Equals(h))) {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(sh.m_dwCookie);
                            if ((cnt > 1)) {
                                break;
                            }
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// Subscribes h for IncorrectSymbol. The helper is appended only after its cookie and
        /// delegate are both set.
        /// </summary>
        public void add_IncorrectSymbol(QUAREVIA._ICQGCELEvents_IncorrectSymbolEventHandler h) {
            QUAREVIA._ICQGCELEvents_SinkHelper sh;
            int cookie;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((m_ConnectionPoint == null)) {
                    Init();
                }
                sh = new QUAREVIA._ICQGCELEvents_SinkHelper();
                cookie = 0;
                m_ConnectionPoint.Advise(sh, out cookie);
                sh.m_dwCookie = cookie;
                // This field is the one that remove_IncorrectSymbol checks for null and compares
                // against its argument.
                sh.m_IncorrectSymbolDelegate = h;
                m_aEventSinkHelpers.Add(sh);
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// Removes one IncorrectSymbol subscription matching h. Helpers whose IncorrectSymbol field
        /// is unset are skipped.
        /// </summary>
        public void remove_IncorrectSymbol(QUAREVIA._ICQGCELEvents_IncorrectSymbolEventHandler h) {
            int cnt;
            int i;
            QUAREVIA._ICQGCELEvents_SinkHelper sh;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((m_aEventSinkHelpers != null)) {
                    cnt = m_aEventSinkHelpers.Count;
                    for (i = 0; (i < cnt); i = (i + 1)) {
                        sh = ((QUAREVIA._ICQGCELEvents_SinkHelper)(m_aEventSinkHelpers[i]));
                        if (((sh.m_IncorrectSymbolDelegate != null) 
                                    && sh.m_IncorrectSymbolDelegate.Equals(h))) {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(sh.m_dwCookie);
                            if ((cnt > 1)) {
                                break;
                            }
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// Subscribes h for CommodityInstrumentsResolved using the same sequence as the other add_
        /// methods: lock, Init if needed, Advise, then append.
        /// </summary>
        public void add_CommodityInstrumentsResolved(QUAREVIA._ICQGCELEvents_CommodityInstrumentsResolvedEventHandler h) {
            QUAREVIA._ICQGCELEvents_SinkHelper sh;
            int cookie;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((m_ConnectionPoint == null)) {
                    Init();
                }
                sh = new QUAREVIA._ICQGCELEvents_SinkHelper();
                cookie = 0;
                m_ConnectionPoint.Advise(sh, out cookie);
                sh.m_dwCookie = cookie;
                // The handler lives in this helper alone; no other helper shares its cookie.
                sh.m_CommodityInstrumentsResolvedDelegate = h;
                m_aEventSinkHelpers.Add(sh);
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// Removes one CommodityInstrumentsResolved subscription. When it was the only subscription
        /// left, the whole connection to the source goes with it.
        /// </summary>
        public void remove_CommodityInstrumentsResolved(QUAREVIA._ICQGCELEvents_CommodityInstrumentsResolvedEventHandler h) {
            int cnt;
            int i;
            QUAREVIA._ICQGCELEvents_SinkHelper sh;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((m_aEventSinkHelpers != null)) {
                    cnt = m_aEventSinkHelpers.Count;
                    for (i = 0; (i < cnt); i = (i + 1)) {
                        sh = ((QUAREVIA._ICQGCELEvents_SinkHelper)(m_aEventSinkHelpers[i]));
                        if (((sh.m_CommodityInstrumentsResolvedDelegate != null) 
                                    && sh.m_CommodityInstrumentsResolvedDelegate.Equals(h))) {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(sh.m_dwCookie);
                            if ((cnt > 1)) {
                                break;
                            }
                            // Last-subscription teardown, the same in every remove_ method, so any
                            // of them can close the shared connection.
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
    }
}
