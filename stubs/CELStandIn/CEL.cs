// A stand-in for the trading client's API (the CEL): it keeps accounts, instruments, the
// registered algorithmic order type and an order book, and raises the CEL's events from what
// the program calls and from the host lines read on standard input.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using QUAREVIA;

namespace CELStandIn
{
    /// <summary>
    /// Imitates the CEL object for the program. Startup makes a hidden control on the calling
    /// thread and queues CELStarted and both connection-up events through Post, which drops queued
    /// work once Shutdown has run. The program's calls look up or record state in the held
    /// accounts, instruments, strategies, registered algorithmic order type and order book, and
    /// mostly answer through queued events. Host lines reach HostEvent, are dispatched by their
    /// first word, update that state and raise events; lines that cannot be read are reported on
    /// standard error. Order changes are printed on standard output when raised.
    /// </summary>
    [ComVisible(true)]
    [ProgId("QUAREVIA.CQGCEL")]
    [Guid("66788B5C-4C99-4663-84C2-7DEDF4EA30F8")]
    [ClassInterface(ClassInterfaceType.None)]
    public class CQGCELStandIn : CQGCEL, QUAREVIAAlgoSupplier.QUAREVIAAlgoSupplier
    {
        #region Events

        public event _ICQGCELEvents_CELStartedEventHandler CELStarted;
        public event _ICQGCELEvents_DataErrorEventHandler DataError;
        public event _ICQGCELEvents_DataConnectionStatusChangedEventHandler DataConnectionStatusChanged;
        public event _ICQGCELEvents_GWConnectionStatusChangedEventHandler GWConnectionStatusChanged;
        public event _ICQGCELEvents_AccountChangedEventHandler AccountChanged;
        public event _ICQGCELEvents_IncorrectSymbolEventHandler IncorrectSymbol;
        public event _ICQGCELEvents_InstrumentSubscribedEventHandler InstrumentSubscribed;
        public event _ICQGCELEvents_InstrumentChangedEventHandler InstrumentChanged;
        /// <summary>
        /// Handlers for depth-of-market changes are dropped as well, so no DOM update ever reaches
        /// the program, while the library's CEL raises this event for subscribed instruments.
        /// </summary>
        public event _ICQGCELEvents_InstrumentDOMChangedEventHandler InstrumentDOMChanged { add { } remove { } }
        public event _ICQGCELEvents_OrderChangedEventHandler OrderChanged;
        public event _ICQGCELEvents_AllOrdersCanceledEventHandler AllOrdersCanceled;
        public event _ICQGCELEvents_StrategyDefinitionProgressEventHandler StrategyDefinitionProgress;
        public event _ICQGCELEvents_AlgorithmicOrderRegistrationCompleteEventHandler AlgorithmicOrderRegistrationComplete;
        public event _ICQGCELEvents_AlgorithmicOrderPlacedEventHandler AlgorithmicOrderPlaced;
        // Events that the stand-in never raises: handlers are accepted and dropped.
        public event _ICQGCELEvents_RangeBarsInsertedEventHandler RangeBarsInserted { add { } remove { } }
        public event _ICQGCELEvents_RangeBarsRemovedEventHandler RangeBarsRemoved { add { } remove { } }
        public event _ICQGCELEvents_TicksRemovedEventHandler TicksRemoved { add { } remove { } }
        public event _ICQGCELEvents_LineTimeChangedEventHandler LineTimeChanged { add { } remove { } }
        public event _ICQGCELEvents_IsReadyEventHandler IsReady { add { } remove { } }
        public event _ICQGCELEvents_OnIdleEventHandler OnIdle { add { } remove { } }
        public event _ICQGCELEvents_CommodityInstrumentsResolvedEventHandler CommodityInstrumentsResolved { add { } remove { } }

        #endregion

        private Control m_Invoker;
        private bool m_IsStarted;
        internal readonly StandInAPIConfig m_Config = new StandInAPIConfig();
        internal readonly StandInEnvironment m_Environment = new StandInEnvironment();
        internal readonly StandInAccounts m_Accounts = new StandInAccounts();
        internal readonly StandInInstruments m_Instruments = new StandInInstruments();
        internal readonly StandInOrders m_Orders = new StandInOrders();
        internal readonly StandInStrategyDefinitions m_Strategies = new StandInStrategyDefinitions();
        private string m_AOGuid, m_AOShortName;
        private StandInAODefinitions m_AODefinitions;

        #region Startup and shutdown

        /// <summary>
        /// Both connections are reported up at once, and they change later only through data and gw
        /// host lines, unlike the library's CEL, which reports the state of its actual connections.
        /// </summary>
        public void Startup()
        {
            // Events come on the thread that started the CEL: the forms' thread. A control made
            // here carries them (Mono's WindowsFormsSynchronizationContext posts to the thread
            // that first made one, which need not be this one).
            m_Invoker = new Control();
            m_Invoker.CreateControl();
            m_IsStarted = true;
            HostLineReader.Attach(this);
            Post(() => CELStarted?.Invoke());
            Post(() => SetDataStatus(eConnectionStatus.csConnectionUp));
            Post(() => SetGWStatus(eConnectionStatus.csConnectionUp));
        }

        public void Shutdown()
        {
            m_IsStarted = false;
            HostLineReader.Detach(this);
            m_Invoker.Dispose();
        }

        public bool IsStarted => m_IsStarted;

        /// <summary>Runs the action later on the starting thread, while the CEL is started.</summary>
        internal void Post(Action action)
        {
            if (!m_IsStarted) return;
            m_Invoker.BeginInvoke((MethodInvoker)(() =>
            {
                if (!m_IsStarted) return;
                try { action(); }
                catch (Exception ex) { Console.Error.WriteLine("CEL stand-in: " + ex.Message); }
            }));
        }

        private void SetDataStatus(eConnectionStatus status)
        {
            m_Environment.DataConnectionStatus = status;
            DataConnectionStatusChanged?.Invoke(status);
        }

        private void SetGWStatus(eConnectionStatus status)
        {
            m_Environment.GWConnectionStatus = status;
            GWConnectionStatusChanged?.Invoke(status);
        }

        #endregion

        #region What the program calls

        public QUAREVIAAPIConfig APIConfiguration => m_Config;
        public QUAREVIAEnvironment Environment => m_Environment;
        public QUAREVIAAccounts Accounts => m_Accounts;
        public QUAREVIAInstruments Instruments => m_Instruments;
        public QUAREVIAOrders Orders => m_Orders;
        public QUAREVIAStrategyDefinitions AllStrategyDefinitions => m_Strategies;

        public eAccountSubscriptionLevel AccountSubscriptionLevel
        {
            set
            {
                foreach (var account in m_Accounts.List.ToList())
                    Post(() => AccountChanged?.Invoke(eAccountChangeType.actAccountChanged, account, null));
            }
        }

        /// <summary>
        /// Only instruments already created by a quote host line resolve here; any other name gives
        /// IncorrectSymbol, whereas the library's CEL resolves symbols through its data connection.
        /// </summary>
        public void NewInstrument(string instrument_name)
        {
            var instrument = m_Instruments.Find(instrument_name);
            if (instrument != null) Post(() => InstrumentSubscribed?.Invoke(instrument_name, instrument));
            else Post(() => IncorrectSymbol?.Invoke(instrument_name));
        }

        /// <summary>
        /// Success is decided only by the expression's form, which must start with AGGR( or SPREAD(
        /// and end with ")", with no real resolution as in the library's CEL. Ids follow the count
        /// of successful definitions, so the first accepted one is STRATEGY1.
        /// </summary>
        public void DefineStrategy(string strategy_expression)
        {
            var expression = strategy_expression.Trim().ToUpperInvariant();
            var definition = new StandInStrategyDefinition
            {
                Id = "STRATEGY" + (m_Strategies.List.Count + 1),
                RequestString = strategy_expression,
                Status = IsStrategyExpression(expression) ? eStrategyRequestStatus.srsSuccess : eStrategyRequestStatus.srsFailed
            };
            if (definition.Status == eStrategyRequestStatus.srsSuccess) m_Strategies.List.Add(definition);
            Post(() => StrategyDefinitionProgress?.Invoke(definition, null));
        }

        private static bool IsStrategyExpression(string expression) =>
            (expression.StartsWith("AGGR(") || expression.StartsWith("SPREAD(")) && expression.EndsWith(")");

        public QUAREVIAAlgorithmicOrderDefinitions CreateAlgorithmicOrderDefinitions() => new StandInAODefinitions();

        public void RegisterAlgorithmicOrder(string guid_, string name, string short_name, string description,
                                             QUAREVIAAlgorithmicOrderDefinitions definitions, int flags)
        {
            m_AOGuid = guid_;
            m_AOShortName = short_name;
            m_AODefinitions = (StandInAODefinitions)definitions;
            Console.Out.WriteLine("Registered {0} ({1}) {2}: {3}", short_name, name, guid_,
                string.Join("; ", m_AODefinitions.List.Select(d => d.Name.Trim() + "=" + d.DefaultText())));
            Post(() => AlgorithmicOrderRegistrationComplete?.Invoke(guid_, null));
        }

        public void UnregisterAlgorithmicOrder(string guid_)
        {
            if (guid_ != m_AOGuid) return;
            Console.Out.WriteLine("Unregistered {0}", m_AOShortName);
            m_AOGuid = null;
            m_AOShortName = null;
            m_AODefinitions = null;
        }

        public QUAREVIAOrder CreateOrderByInstrumentName(eOrderType order_type, string instrument_name, QUAREVIAAccount account,
                                                         int quantity, eOrderSide order_side, double limit_price,
                                                         double stop_price, string ue_name)
        {
            // The order type tells which of the prices the order has.
            bool limit = order_type == eOrderType.otLimit || order_type == eOrderType.otStopLimit,
                 stop = order_type == eOrderType.otStop || order_type == eOrderType.otStopLimit;
            return m_Orders.Create(this, order_type, instrument_name, (StandInAccount)account, quantity, order_side,
                                   limit ? limit_price : (double?)null, stop ? stop_price : (double?)null, ue_name);
        }

        // QUAREVIAAlgoSupplier
        public void SetIgnoreAPIExchange(QUAREVIAAPIConfig config, int value) => m_Config.IgnoreAPIExchange = value;
        public void SetOrderAlgoDescription(QUAREVIAOrder order, string description) => ((StandInOrder)order).AlgoDescription = description;
        public void SetOrderMiFIDAlgorithmID(QUAREVIAOrder order, string mifid_id) => ((StandInOrder)order).MiFIDId = mifid_id;

        #endregion

        #region Order events

        /// <summary>
        /// Raises OrderChanged later and prints it then on standard output as one line, with the
        /// order as it is now.
        /// </summary>
        internal void RaiseOrderChanged(eChangeType change_type, StandInOrder order, StandInOrderProperties old_properties,
                                        StandInFill fill, StandInError error)
        {
            var text = string.Format("OrderChanged {0} {1}{2}{3}", change_type.ToString().Substring(2), order.Listing(),
                fill == null ? "" : " fill=" + fill.Quantity + "@" + Text(fill.Price),
                error == null ? "" : " error=\"" + error.Description + "\"");
            Post(() =>
            {
                Console.Out.WriteLine(text);
                OrderChanged?.Invoke(change_type, order, old_properties, fill, error);
            });
        }

        internal static string Text(double? price) => price.HasValue ? price.Value.ToString(CultureInfo.InvariantCulture) : "-";

        #endregion

        #region Host lines

        /// <summary>Carries out one host line; a line it cannot read is reported on standard error.</summary>
        internal void HostEvent(string text)
        {
            try
            {
                var line = HostLine.Parse(text);
                if (line == null) return;
                switch (line.Word)
                {
                    case "account": HostAccount(line); break;
                    case "quote": HostQuote(line); break;
                    case "place": HostPlace(line); break;
                    case "fill": HostFill(line); break;
                    case "cancel": HostCancel(line); break;
                    case "reject": HostReject(line); break;
                    case "cancelall": HostCancelAll(line); break;
                    case "data": SetDataStatus(ParseEnum<eConnectionStatus>(line.Arg(0, "status"), 12)); break;
                    case "gw": SetGWStatus(ParseEnum<eConnectionStatus>(line.Arg(0, "status"), 12)); break;
                    case "error": HostError(line); break;
                    case "orders": foreach (var order in m_Orders.List) Console.Out.WriteLine(order.Listing()); break;
                    default: throw new FormatException("unknown word '" + line.Word + "'");
                }
            }
            catch (Exception ex) when (ex is FormatException || ex is OverflowException || ex is InvalidOperationException)
            {
                Console.Error.WriteLine("CEL stand-in: cannot read '{0}': {1}", text, ex.Message);
            }
        }

        private void HostAccount(HostLine line)
        {
            var account = new StandInAccount
            {
                GWAccountID = ParseInt(line.Arg(0, "gateway account ID")),
                FcmAccountID = line.Arg(1, "FCM account ID"),
                GWAccountName = line.Rest(2)
            };
            m_Accounts.Set(account);
            AccountChanged?.Invoke(eAccountChangeType.actAccountChanged, account, null);
        }

        private void HostQuote(HostLine line)
        {
            var instrument = m_Instruments.Find(line.Arg(0, "instrument"));
            if (instrument == null)
            {
                instrument = new StandInInstrument { FullName = line.Args[0].ToUpperInvariant() };
                m_Instruments.List.Add(instrument);
            }
            instrument.TickSize = ParsePrice(line.Arg(1, "tick size")).Value;
            instrument.SetQuotes(ParsePrice(line.Arg(2, "bid")), ParsePrice(line.Arg(3, "ask")), ParsePrice(line.Arg(4, "trade")));
            InstrumentChanged?.Invoke(instrument, instrument.Quotes, instrument.Properties);
        }

        private void HostPlace(HostLine line)
        {
            if (m_AODefinitions == null) throw new InvalidOperationException("no algorithmic order type is registered");
            var parameters = new StandInAOParameters
            {
                GWAccountID = ParseInt(line.Arg(0, "gateway account ID")),
                InstrumentName = line.Arg(1, "instrument").ToUpperInvariant(),
                Side = ParseEnum<eOrderSide>(line.Arg(2, "side"), 3),
                Quantity = ParseInt(line.Arg(3, "quantity")),
                Type = ParseEnum<eOrderType>(line.Arg(4, "order type"), 2)
            };
            if (line.Args.Count > 5) parameters.Price = ParsePrice(line.Args[5]) ?? 0;
            if (line.Args.Count > 6) parameters.StopLimitPrice = ParsePrice(line.Args[6]) ?? 0;

            // Each registered property takes its Name=Value (names match without blanks or case),
            // the others their definition's default.
            var properties = new StandInAOProperties();
            foreach (var definition in m_AODefinitions.List)
                properties.List.Add(new StandInAOProperty { Name = definition.Name, Value = definition.DefaultObject() });
            foreach (var named in line.Named)
            {
                var property = properties.List.FirstOrDefault(p => Key(p.Name) == Key(named.Key));
                if (property == null) throw new FormatException("unknown property '" + named.Key + "'");
                property.Value = named.Value;
            }
            AlgorithmicOrderPlaced?.Invoke(m_AOGuid, parameters, properties);
        }

        private static string Key(string name) => name.Replace(" ", "").ToLowerInvariant();

        private void HostFill(HostLine line)
        {
            var order = FindOrder(line.Arg(0, "order"));
            int quantity = ParseInt(line.Arg(1, "quantity"));
            double price = ParsePrice(line.Arg(2, "price")).Value;
            if (!order.IsWorking) throw new InvalidOperationException("order " + order.UEName + " is not working");
            if (quantity < 1 || quantity > order.Quantity - order.FilledQuantity)
                throw new FormatException("fill quantity must be 1 to " + (order.Quantity - order.FilledQuantity));
            var old = order.Snapshot();
            order.FilledQuantity += quantity;
            order.SetState(order.FilledQuantity == order.Quantity ? eOrderStatus.osFilled : eOrderStatus.osInOrderBook, eOrderEvent.oeFill);
            RaiseOrderChanged(eChangeType.ctChanged, order, old, new StandInFill(order, quantity, price), null);
        }

        private void HostCancel(HostLine line)
        {
            var order = FindOrder(line.Arg(0, "order"));
            if (!order.IsWorking) throw new InvalidOperationException("order " + order.UEName + " is not working");
            order.CancelInBook();
        }

        private void HostReject(HostLine line)
        {
            var order = FindOrder(line.Arg(0, "order"));
            if (!order.IsWorking) throw new InvalidOperationException("order " + order.UEName + " is not working");
            var old = order.Snapshot();
            order.SetState(eOrderStatus.osRejectGW, eOrderEvent.oeRejectGW);
            var text = line.Rest(1);
            RaiseOrderChanged(eChangeType.ctChanged, order, old, null, new StandInError(0, text.Length > 0 ? text : "Order rejected by the gateway."));
        }

        private void HostCancelAll(HostLine line)
        {
            var side = eOrderSideFilter.osftAll;
            var accounts = new StandInIntegerCollection();
            var instruments = new StandInStringCollection();
            foreach (var named in line.Named)
            {
                var values = named.Value.Split(new[] { ',' }, StringSplitOptions.RemoveEmptyEntries);
                switch (named.Key.ToLowerInvariant())
                {
                    case "side": side = ParseEnum<eOrderSideFilter>(named.Value, 4); break;
                    case "account": accounts.List.AddRange(values.Select(ParseInt)); break;
                    case "instrument": instruments.List.AddRange(values.Select(v => v.ToUpperInvariant())); break;
                    default: throw new FormatException("unknown filter '" + named.Key + "'");
                }
            }
            AllOrdersCanceled?.Invoke(side, accounts, instruments);

            // The working orders that the filters select are cancelled in the book too.
            foreach (var order in m_Orders.List.Where(o => o.IsWorking &&
                         (side == eOrderSideFilter.osftAll || (side == eOrderSideFilter.osftBuy) == (o.Side == eOrderSide.osdBuy)) &&
                         (accounts.List.Count == 0 || accounts.List.Contains(o.Account?.GWAccountID ?? 0)) &&
                         (instruments.List.Count == 0 || instruments.List.Contains(o.InstrumentName))).ToList())
                order.CancelInBook();
        }

        private void HostError(HostLine line)
        {
            var error = new StandInError(ParseInt(line.Arg(0, "code")), line.Rest(1));
            DataError?.Invoke(error, error.Description);
        }

        /// <summary>An order by its UE name or by its number in the listing.</summary>
        private StandInOrder FindOrder(string key)
        {
            var order = int.TryParse(key, NumberStyles.None, CultureInfo.InvariantCulture, out int number)
                ? m_Orders.List.FirstOrDefault(o => o.Number == number)
                : m_Orders.List.FirstOrDefault(o => string.Equals(o.UEName, key, StringComparison.OrdinalIgnoreCase));
            return order ?? throw new FormatException("no order '" + key + "'");
        }

        private static int ParseInt(string text) => int.Parse(text, NumberStyles.Integer, CultureInfo.InvariantCulture);

        private static double? ParsePrice(string text) =>
            text == "-" ? (double?)null : double.Parse(text, NumberStyles.Float, CultureInfo.InvariantCulture);

        /// <summary>An enum member by its name less the prefix: "buy" for osdBuy with cut 3.</summary>
        private static T ParseEnum<T>(string word, int cut) where T : struct
        {
            foreach (var name in Enum.GetNames(typeof(T)))
                if (name.Length > cut && string.Equals(name.Substring(cut), word, StringComparison.OrdinalIgnoreCase))
                    return (T)Enum.Parse(typeof(T), name);
            throw new FormatException("'" + word + "' is none of " +
                string.Join(", ", Enum.GetNames(typeof(T)).Where(n => n.Length > cut).Select(n => n.Substring(cut))));
        }

        #endregion
    }
}
