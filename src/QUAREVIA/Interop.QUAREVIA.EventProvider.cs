/*
 * Bridges the CEL's COM connection-point events to .NET delegates. The provider is built over the
 * CEL object's IConnectionPointContainer. On the first handler added it finds the _ICQGCELEvents
 * connection point, then advises one new _ICQGCELEvents_SinkHelper per handler and stores the
 * cookie and delegate in that sink and the sink in a shared list. A connection point calls every
 * advised sink for every event, and each sink forwards only to the delegate field set on it.
 * Removing the last sink, or calling Dispose, unadvises and releases the connection point and
 * drops the list, so a later add starts again with Init. Every change to the shared fields happens
 * under a lock on the provider.
 */
namespace QUAREVIA {
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    
    internal sealed partial class _ICQGCELEvents_EventProvider {
        /// <summary>
        /// Kept for the provider's whole lifetime; Dispose does not release it, so Init can run
        /// again after the connection point has been dropped.
        /// </summary>
        private IConnectionPointContainer m_ConnectionPointContainer;
        
        /// <summary>
        /// One sink helper per added handler; null until the first add and after the last remove.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        
        /// <summary>
        /// Null means no sink is advised: add_ methods test it to decide on Init, and Dispose tests
        /// it to decide whether there is anything to tear down. Init, Dispose and the last remove
        /// set it together with m_aEventSinkHelpers.
        /// </summary>
        private IConnectionPoint m_ConnectionPoint;
        
        /// <summary>
        /// The cast queries the passed COM object for IConnectionPointContainer and throws
        /// InvalidCastException if the object lacks it; nothing is advised until a handler is
        /// added.
        /// </summary>
        public _ICQGCELEvents_EventProvider(object pointContainer) {
            m_ConnectionPointContainer = ((IConnectionPointContainer)(pointContainer));
        }
        
        /// <summary>
        /// Finds the CEL's connection point for _ICQGCELEvents. Called under the lock by the first add.
        /// </summary>
        private void Init() {
            IConnectionPoint connectionPoint = null;
            // typeof(...).GUID reads the Guid attribute declared on _ICQGCELEvents, which is the
            // IID the container looks up.
            Guid eventsGuid = typeof(_ICQGCELEvents).GUID;
            // A failing HRESULT surfaces as an exception before either field is set, so the
            // calling add records nothing and a later add calls Init again.
            m_ConnectionPointContainer.FindConnectionPoint(ref eventsGuid, out connectionPoint);
            m_ConnectionPoint = connectionPoint;
            // A new empty list each time, so no sink from a connection point already released is
            // kept.
            m_aEventSinkHelpers = new System.Collections.ArrayList();
        }
        
        /// <summary>
        /// Unadvises every sink and releases the connection point, as the last remove does.
        /// </summary>
        public void Dispose() {
            // Monitor.Enter with ref lockTaken sets the flag only once the lock is held, so the
            // finally releases only a lock actually taken.
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                // With no connection point there is nothing to unadvise, so a second Dispose, or a
                // Dispose before any add, does nothing.
                if ((m_ConnectionPoint != null)) {
                    foreach (QUAREVIA._ICQGCELEvents_SinkHelper sh in m_aEventSinkHelpers) {
                        // Each sink holds its own cookie, so this loop drops every handler
                        // whatever event it was for. If an Unadvise throws, the exception leaves
                        // the fields as they were.
                        m_ConnectionPoint.Unadvise(sh.m_dwCookie);
                    }
                    // ReleaseComObject drops the runtime callable wrapper's reference at once
                    // rather than at garbage collection; the field is cleared next so no later
                    // call reaches the released wrapper.
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                    m_ConnectionPoint = null;
                    // Clearing the list too returns the provider to its state before the first
                    // add, so the next add runs Init.
                    m_aEventSinkHelpers = null;
                }
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// Adding or removing a handler through _ICQGCELEvents_Event calls the matching add_ or
        /// remove_ method; these accessors keep no state of their own.
        /// </summary>
        event _ICQGCELEvents_CELStartedEventHandler _ICQGCELEvents_Event.CELStarted { add { add_CELStarted(value); } remove { remove_CELStarted(value); } }
        event _ICQGCELEvents_DataErrorEventHandler _ICQGCELEvents_Event.DataError { add { add_DataError(value); } remove { remove_DataError(value); } }
        event _ICQGCELEvents_DataConnectionStatusChangedEventHandler _ICQGCELEvents_Event.DataConnectionStatusChanged { add { add_DataConnectionStatusChanged(value); } remove { remove_DataConnectionStatusChanged(value); } }
        event _ICQGCELEvents_GWConnectionStatusChangedEventHandler _ICQGCELEvents_Event.GWConnectionStatusChanged { add { add_GWConnectionStatusChanged(value); } remove { remove_GWConnectionStatusChanged(value); } }
        event _ICQGCELEvents_AccountChangedEventHandler _ICQGCELEvents_Event.AccountChanged { add { add_AccountChanged(value); } remove { remove_AccountChanged(value); } }
        event _ICQGCELEvents_IncorrectSymbolEventHandler _ICQGCELEvents_Event.IncorrectSymbol { add { add_IncorrectSymbol(value); } remove { remove_IncorrectSymbol(value); } }
        event _ICQGCELEvents_InstrumentSubscribedEventHandler _ICQGCELEvents_Event.InstrumentSubscribed { add { add_InstrumentSubscribed(value); } remove { remove_InstrumentSubscribed(value); } }
        event _ICQGCELEvents_InstrumentChangedEventHandler _ICQGCELEvents_Event.InstrumentChanged { add { add_InstrumentChanged(value); } remove { remove_InstrumentChanged(value); } }
        event _ICQGCELEvents_InstrumentDOMChangedEventHandler _ICQGCELEvents_Event.InstrumentDOMChanged { add { add_InstrumentDOMChanged(value); } remove { remove_InstrumentDOMChanged(value); } }
        event _ICQGCELEvents_OrderChangedEventHandler _ICQGCELEvents_Event.OrderChanged { add { add_OrderChanged(value); } remove { remove_OrderChanged(value); } }
        event _ICQGCELEvents_AllOrdersCanceledEventHandler _ICQGCELEvents_Event.AllOrdersCanceled { add { add_AllOrdersCanceled(value); } remove { remove_AllOrdersCanceled(value); } }
        event _ICQGCELEvents_StrategyDefinitionProgressEventHandler _ICQGCELEvents_Event.StrategyDefinitionProgress { add { add_StrategyDefinitionProgress(value); } remove { remove_StrategyDefinitionProgress(value); } }
        event _ICQGCELEvents_AlgorithmicOrderRegistrationCompleteEventHandler _ICQGCELEvents_Event.AlgorithmicOrderRegistrationComplete { add { add_AlgorithmicOrderRegistrationComplete(value); } remove { remove_AlgorithmicOrderRegistrationComplete(value); } }
        event _ICQGCELEvents_AlgorithmicOrderPlacedEventHandler _ICQGCELEvents_Event.AlgorithmicOrderPlaced { add { add_AlgorithmicOrderPlaced(value); } remove { remove_AlgorithmicOrderPlaced(value); } }
        event _ICQGCELEvents_RangeBarsInsertedEventHandler _ICQGCELEvents_Event.RangeBarsInserted { add { add_RangeBarsInserted(value); } remove { remove_RangeBarsInserted(value); } }
        event _ICQGCELEvents_RangeBarsRemovedEventHandler _ICQGCELEvents_Event.RangeBarsRemoved { add { add_RangeBarsRemoved(value); } remove { remove_RangeBarsRemoved(value); } }
        event _ICQGCELEvents_TicksRemovedEventHandler _ICQGCELEvents_Event.TicksRemoved { add { add_TicksRemoved(value); } remove { remove_TicksRemoved(value); } }
        event _ICQGCELEvents_LineTimeChangedEventHandler _ICQGCELEvents_Event.LineTimeChanged { add { add_LineTimeChanged(value); } remove { remove_LineTimeChanged(value); } }
        event _ICQGCELEvents_IsReadyEventHandler _ICQGCELEvents_Event.IsReady { add { add_IsReady(value); } remove { remove_IsReady(value); } }
        event _ICQGCELEvents_OnIdleEventHandler _ICQGCELEvents_Event.OnIdle { add { add_OnIdle(value); } remove { remove_OnIdle(value); } }
        event _ICQGCELEvents_CommodityInstrumentsResolvedEventHandler _ICQGCELEvents_Event.CommodityInstrumentsResolved { add { add_CommodityInstrumentsResolved(value); } remove { remove_CommodityInstrumentsResolved(value); } }
        
        // add_/remove_ pairs of the order, strategy and algorithmic-order events; those of the
        // other events are in Interop.QUAREVIA.EventProvider.DataEvents.cs.
        
        public void add_OrderChanged(QUAREVIA._ICQGCELEvents_OrderChangedEventHandler h) {
            // Each call advises a fresh sink, so adding the same handler twice gives two sinks and
            // two calls per event.
            QUAREVIA._ICQGCELEvents_SinkHelper sh;
            int cookie;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                // The first add after construction, after Dispose or after the last remove finds
                // no connection point and runs Init, which also creates the list used below.
                if ((m_ConnectionPoint == null)) {
                    Init();
                }
                sh = new QUAREVIA._ICQGCELEvents_SinkHelper();
                cookie = 0;
                // Advise hands the sink to the CEL and returns the cookie that later unadvises it;
                // if Advise throws, the sink is never added to the list.
                m_ConnectionPoint.Advise(sh, out cookie);
                sh.m_dwCookie = cookie;
                // The delegate is set after Advise, so a callback arriving in between finds the
                // field null and the sink does nothing.
                sh.m_OrderChangedDelegate = h;
                // Recording the sink is what lets the remove_ methods and Dispose find its cookie
                // again.
                m_aEventSinkHelpers.Add(sh);
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// Removes the first sink whose OrderChanged delegate equals h; a handler never added, or a
        /// call with no sinks at all, changes nothing.
        /// </summary>
        public void remove_OrderChanged(QUAREVIA._ICQGCELEvents_OrderChangedEventHandler h) {
            int cnt;
            int i;
            QUAREVIA._ICQGCELEvents_SinkHelper sh;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                // A null list means no sink has been advised since construction or the last
                // teardown.
                if ((m_aEventSinkHelpers != null)) {
                    // cnt counts sinks of every event type and is taken before the removal, so
                    // below it tells whether this sink was the last.
                    cnt = m_aEventSinkHelpers.Count;
                    for (i = 0; (i < cnt); i = (i + 1)) {
                        sh = ((QUAREVIA._ICQGCELEvents_SinkHelper)(m_aEventSinkHelpers[i]));
                        // Delegate.Equals compares target and method, so a separately created but
                        // equal delegate still matches. Sinks made for other events have this
                        // field null and are skipped.
                        if (((sh.m_OrderChangedDelegate != null) 
                                    && sh.m_OrderChangedDelegate.Equals(h))) {
                            // The loop breaks right after RemoveAt, so the shifted indexes and the
                            // stale cnt are never used again.
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(sh.m_dwCookie);
                            // Example: with one OrderChanged and one AllOrdersCanceled sink, cnt
                            // is 2, so removing the OrderChanged handler keeps the point for the
                            // other. A later remove_AllOrdersCanceled then sees cnt 1 and tears
                            // down.
                            if ((cnt > 1)) {
                                break;
                            }
                            // The last sink is gone: the point is released and both fields are
                            // cleared as Dispose does, so the next add runs Init again.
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
        /// Same steps as add_OrderChanged, with the handler stored in m_AllOrdersCanceledDelegate;
        /// the sink joins the shared list, so it counts toward cnt in every remove_ method.
        /// </summary>
        public void add_AllOrdersCanceled(QUAREVIA._ICQGCELEvents_AllOrdersCanceledEventHandler h) {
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
                sh.m_AllOrdersCanceledDelegate = h;
                m_aEventSinkHelpers.Add(sh);
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// Searches only the m_AllOrdersCanceledDelegate fields; sinks advised for other events are
        /// passed over even when the list holds nothing else.
        /// </summary>
        public void remove_AllOrdersCanceled(QUAREVIA._ICQGCELEvents_AllOrdersCanceledEventHandler h) {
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
                        if (((sh.m_AllOrdersCanceledDelegate != null) 
                                    && sh.m_AllOrdersCanceledDelegate.Equals(h))) {
                            // The entry leaves the list before Unadvise, so if Unadvise throws,
                            // the sink is already out of the list and its cookie is no longer
                            // tracked.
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
        /// Handler for StrategyDefinitionProgress, the answer to DefineStrategy; as in the other
        /// add_ methods, each call advises one new sink.
        /// </summary>
        public void add_StrategyDefinitionProgress(QUAREVIA._ICQGCELEvents_StrategyDefinitionProgressEventHandler h) {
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
                sh.m_StrategyDefinitionProgressDelegate = h;
                m_aEventSinkHelpers.Add(sh);
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// If h was added twice, one call removes only the earlier sink; the other keeps receiving
        /// callbacks until a second remove.
        /// </summary>
        public void remove_StrategyDefinitionProgress(QUAREVIA._ICQGCELEvents_StrategyDefinitionProgressEventHandler h) {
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
                        if (((sh.m_StrategyDefinitionProgressDelegate != null) 
                                    && sh.m_StrategyDefinitionProgressDelegate.Equals(h))) {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(sh.m_dwCookie);
                            // Any remaining sink, of any event type, keeps the connection point
                            // alive.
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
        /// Handler for the answer to RegisterAlgorithmicOrder, which carries the GUID string and a
        /// QUAREVIAError.
        /// </summary>
        public void add_AlgorithmicOrderRegistrationComplete(QUAREVIA._ICQGCELEvents_AlgorithmicOrderRegistrationCompleteEventHandler h) {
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
                sh.m_AlgorithmicOrderRegistrationCompleteDelegate = h;
                m_aEventSinkHelpers.Add(sh);
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// Mirrors remove_OrderChanged, matching on m_AlgorithmicOrderRegistrationCompleteDelegate.
        /// </summary>
        public void remove_AlgorithmicOrderRegistrationComplete(QUAREVIA._ICQGCELEvents_AlgorithmicOrderRegistrationCompleteEventHandler h) {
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
                        if (((sh.m_AlgorithmicOrderRegistrationCompleteDelegate != null) 
                                    && sh.m_AlgorithmicOrderRegistrationCompleteDelegate.Equals(h))) {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(sh.m_dwCookie);
                            if ((cnt > 1)) {
                                break;
                            }
                            // Reached only when cnt was 1, that is when this sink was the only one
                            // advised for any event.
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
        /// Handler for AlgorithmicOrderPlaced, which delivers the GUID with the main parameters and
        /// the custom properties.
        /// </summary>
        public void add_AlgorithmicOrderPlaced(QUAREVIA._ICQGCELEvents_AlgorithmicOrderPlacedEventHandler h) {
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
                sh.m_AlgorithmicOrderPlacedDelegate = h;
                m_aEventSinkHelpers.Add(sh);
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// Mirrors the other remove_ methods; only the delegate field compared differs.
        /// </summary>
        public void remove_AlgorithmicOrderPlaced(QUAREVIA._ICQGCELEvents_AlgorithmicOrderPlacedEventHandler h) {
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
                        if (((sh.m_AlgorithmicOrderPlacedDelegate != null) 
                                    && sh.m_AlgorithmicOrderPlacedDelegate.Equals(h))) {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(sh.m_dwCookie);
                            if ((cnt > 1)) {
                                break;
                            }
                            // As in the other remove_ methods, the next add must run Init before
                            // any sink can be advised again.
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
    
    /// <summary>
    /// The sink advised for one handler: it keeps the cookie of its advisory connection and
    /// calls the delegate that is set, if any.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class _ICQGCELEvents_SinkHelper : _ICQGCELEvents {
        /// <summary>
        /// Set right after Advise; the remove_ methods and Dispose pass it to Unadvise to end this
        /// sink's advisory connection.
        /// </summary>
        public int m_dwCookie;
        
        /// <summary>
        /// Each add_ method here sets one of these fields on a fresh sink and leaves the rest null.
        /// </summary>
        public _ICQGCELEvents_CELStartedEventHandler m_CELStartedDelegate;
        public _ICQGCELEvents_DataErrorEventHandler m_DataErrorDelegate;
        public _ICQGCELEvents_DataConnectionStatusChangedEventHandler m_DataConnectionStatusChangedDelegate;
        public _ICQGCELEvents_GWConnectionStatusChangedEventHandler m_GWConnectionStatusChangedDelegate;
        public _ICQGCELEvents_AccountChangedEventHandler m_AccountChangedDelegate;
        public _ICQGCELEvents_IncorrectSymbolEventHandler m_IncorrectSymbolDelegate;
        public _ICQGCELEvents_InstrumentSubscribedEventHandler m_InstrumentSubscribedDelegate;
        public _ICQGCELEvents_InstrumentChangedEventHandler m_InstrumentChangedDelegate;
        public _ICQGCELEvents_InstrumentDOMChangedEventHandler m_InstrumentDOMChangedDelegate;
        /// <summary>
        /// remove_OrderChanged finds this sink by comparing this field with the handler being
        /// removed.
        /// </summary>
        public _ICQGCELEvents_OrderChangedEventHandler m_OrderChangedDelegate;
        public _ICQGCELEvents_AllOrdersCanceledEventHandler m_AllOrdersCanceledDelegate;
        public _ICQGCELEvents_StrategyDefinitionProgressEventHandler m_StrategyDefinitionProgressDelegate;
        public _ICQGCELEvents_AlgorithmicOrderRegistrationCompleteEventHandler m_AlgorithmicOrderRegistrationCompleteDelegate;
        public _ICQGCELEvents_AlgorithmicOrderPlacedEventHandler m_AlgorithmicOrderPlacedDelegate;
        public _ICQGCELEvents_RangeBarsInsertedEventHandler m_RangeBarsInsertedDelegate;
        public _ICQGCELEvents_RangeBarsRemovedEventHandler m_RangeBarsRemovedDelegate;
        public _ICQGCELEvents_TicksRemovedEventHandler m_TicksRemovedDelegate;
        public _ICQGCELEvents_LineTimeChangedEventHandler m_LineTimeChangedDelegate;
        public _ICQGCELEvents_IsReadyEventHandler m_IsReadyDelegate;
        public _ICQGCELEvents_OnIdleEventHandler m_OnIdleDelegate;
        public _ICQGCELEvents_CommodityInstrumentsResolvedEventHandler m_CommodityInstrumentsResolvedDelegate;
        
        /// <summary>
        /// Every advised sink receives every event, and these methods forward only when their own
        /// delegate is set. Example: with one OrderChanged and two AllOrdersCanceled handlers, an
        /// AllOrdersCanceled event calls all three sinks, and two of them call a delegate.
        /// </summary>
        public void CELStarted() { if ((m_CELStartedDelegate != null)) { m_CELStartedDelegate(); } }
        /// <summary>
        /// The error arrives as object, not as QUAREVIAError, and is passed on unchanged.
        /// </summary>
        public void DataError(object quarevia_error, string error_description) { if ((m_DataErrorDelegate != null)) { m_DataErrorDelegate(quarevia_error, error_description); } }
        public void DataConnectionStatusChanged(eConnectionStatus new_status) { if ((m_DataConnectionStatusChangedDelegate != null)) { m_DataConnectionStatusChangedDelegate(new_status); } }
        public void GWConnectionStatusChanged(eConnectionStatus new_status) { if ((m_GWConnectionStatusChangedDelegate != null)) { m_GWConnectionStatusChangedDelegate(new_status); } }
        public void AccountChanged(eAccountChangeType change_type, QUAREVIAAccount quarevia_account, QUAREVIAPosition quarevia_position) { if ((m_AccountChangedDelegate != null)) { m_AccountChangedDelegate(change_type, quarevia_account, quarevia_position); } }
        public void IncorrectSymbol(string symbol) { if ((m_IncorrectSymbolDelegate != null)) { m_IncorrectSymbolDelegate(symbol); } }
        public void InstrumentSubscribed(string quarevia_symbol, QUAREVIAInstrument quarevia_instrument) { if ((m_InstrumentSubscribedDelegate != null)) { m_InstrumentSubscribedDelegate(quarevia_symbol, quarevia_instrument); } }
        public void InstrumentChanged(QUAREVIAInstrument quarevia_instrument, QUAREVIAQuotes quarevia_quotes, QUAREVIAInstrumentProperties quarevia_instrument_properties) { if ((m_InstrumentChangedDelegate != null)) { m_InstrumentChangedDelegate(quarevia_instrument, quarevia_quotes, quarevia_instrument_properties); } }
        public void InstrumentDOMChanged(QUAREVIAInstrument quarevia_instrument, CQGDOMQuotes prev_asks, CQGDOMQuotes prev_bids) { if ((m_InstrumentDOMChangedDelegate != null)) { m_InstrumentDOMChangedDelegate(quarevia_instrument, prev_asks, prev_bids); } }
        /// <summary>
        /// All five arguments are passed on as received; nothing here checks which of fill or error
        /// goes with a given change_type.
        /// </summary>
        public void OrderChanged(eChangeType change_type, QUAREVIAOrder quarevia_order, QUAREVIAOrderProperties old_properties, QUAREVIAFill quarevia_fill, QUAREVIAError quarevia_error) { if ((m_OrderChangedDelegate != null)) { m_OrderChangedDelegate(change_type, quarevia_order, old_properties, quarevia_fill, quarevia_error); } }
        /// <summary>
        /// The side filter and both collections reach the handler unchanged.
        /// </summary>
        public void AllOrdersCanceled(eOrderSideFilter order_side_filter, QUAREVIAIntegerCollection gw_account_ids, QUAREVIAStringCollection instrument_names) { if ((m_AllOrdersCanceledDelegate != null)) { m_AllOrdersCanceledDelegate(order_side_filter, gw_account_ids, instrument_names); } }
        public void StrategyDefinitionProgress(QUAREVIAStrategyDefinition quarevia_definition, QUAREVIAError quarevia_error) { if ((m_StrategyDefinitionProgressDelegate != null)) { m_StrategyDefinitionProgressDelegate(quarevia_definition, quarevia_error); } }
        public void AlgorithmicOrderRegistrationComplete(string guid_, QUAREVIAError quarevia_error) { if ((m_AlgorithmicOrderRegistrationCompleteDelegate != null)) { m_AlgorithmicOrderRegistrationCompleteDelegate(guid_, quarevia_error); } }
        public void AlgorithmicOrderPlaced(string guid_, QUAREVIAAlgorithmicOrderParameters main_params, QUAREVIAAlgorithmicOrderProperties custom_props) { if ((m_AlgorithmicOrderPlacedDelegate != null)) { m_AlgorithmicOrderPlacedDelegate(guid_, main_params, custom_props); } }
        public void RangeBarsInserted(QUAREVIARangeBars quarevia_range_bars, int index_) { if ((m_RangeBarsInsertedDelegate != null)) { m_RangeBarsInsertedDelegate(quarevia_range_bars, index_); } }
        public void RangeBarsRemoved(QUAREVIARangeBars quarevia_range_bars, int index_) { if ((m_RangeBarsRemovedDelegate != null)) { m_RangeBarsRemovedDelegate(quarevia_range_bars, index_); } }
        public void TicksRemoved(QUAREVIATicks quarevia_ticks, int removed_ticks_count) { if ((m_TicksRemovedDelegate != null)) { m_TicksRemovedDelegate(quarevia_ticks, removed_ticks_count); } }
        public void LineTimeChanged(DateTime new_line_time) { if ((m_LineTimeChangedDelegate != null)) { m_LineTimeChangedDelegate(new_line_time); } }
        public void IsReady() { if ((m_IsReadyDelegate != null)) { m_IsReadyDelegate(); } }
        public void OnIdle() { if ((m_OnIdleDelegate != null)) { m_OnIdleDelegate(); } }
        public void CommodityInstrumentsResolved(string commodity_name, QUAREVIACommodityInstruments quarevia_commodity_instruments) { if ((m_CommodityInstrumentsResolvedDelegate != null)) { m_CommodityInstrumentsResolvedDelegate(commodity_name, quarevia_commodity_instruments); } }
    }
}
