// A stand-in for the trading client's API: the objects that the CEL stand-in hands to the
// program (orders and their book, instruments and quotes, accounts, fills, errors, algorithmic
// order parameters, properties and definitions, strategy definitions, the configuration and the
// environment). A member that an interface forces and nobody calls throws NotSupportedException.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using QUAREVIA;

namespace CELStandIn
{
    #region Orders

    internal class StandInOrders : QUAREVIAOrders
    {
        public readonly List<StandInOrder> List = new List<StandInOrder>();

        public StandInOrder Create(CQGCELStandIn cel, eOrderType type, string instrument_name, StandInAccount account, int quantity,
                                   eOrderSide side, double? limit_price, double? stop_price, string ue_name)
        {
            var order = new StandInOrder(cel, List.Count + 1)
            {
                Type = type, InstrumentName = instrument_name.Trim().ToUpperInvariant(), Account = account, Quantity = quantity,
                Side = side, LimitPrice = limit_price, StopPrice = stop_price
            };
            order.UEName = "CO" + ue_name + "-" + order.Number;
            List.Add(order);
            return order;
        }

        public QUAREVIAOrder get_ItemByGuid(string order_guid) => List.FirstOrDefault(o => o.GUID == order_guid);
        public IEnumerator GetEnumerator() => List.Where(o => o.Placed).GetEnumerator();

        /// <summary>
        /// These selectors throw NotSupportedException in this stub instead of returning a filtered
        /// subset of the orders, as the API's order collection does.
        /// </summary>
        public QUAREVIAOrders SelectByInstrumentName(string instrument_name) => throw new NotSupportedException();
        public QUAREVIAOrders SelectByTag(string tag_name, object tag_value) => throw new NotSupportedException();
        public QUAREVIAOrders SelectByOrderType(eOrderType order_type) => throw new NotSupportedException();
        public QUAREVIAOrders SelectByOrderStatus(eOrderStatus order_status) => throw new NotSupportedException();
        public QUAREVIAOrders SelectBySide(eOrderSide order_side) => throw new NotSupportedException();
        public QUAREVIAOrders SelectByProperty(eOrderProperty property_type, object property_value) => throw new NotSupportedException();
        public void AddToLiveOrders() => throw new NotSupportedException();
        public QUAREVIAOrder get_ItemByIndex(int index_) => throw new NotSupportedException();
    }

    internal class StandInOrder : QUAREVIAOrder
    {
        private readonly CQGCELStandIn m_CEL;
        private readonly Dictionary<string, object> m_Items = new Dictionary<string, object>();

        public StandInOrder(CQGCELStandIn cel, int number)
        {
            m_CEL = cel;
            Number = number;
            GUID = Guid.NewGuid().ToString("B").ToUpperInvariant();
        }

        public int Number { get; }
        public string GUID { get; }
        public string UEName { get; set; }
        public StandInAccount Account { get; set; }
        public string InstrumentName { get; set; }
        public eOrderSide Side { get; set; }
        public eOrderType Type { get; set; }
        public int Quantity { get; set; }
        public double? LimitPrice { get; set; }
        public double? StopPrice { get; set; }
        public int FilledQuantity { get; set; }
        public eOrderStatus GWStatus { get; private set; }
        public eOrderEvent LastEvent { get; private set; }
        public string AlgoDescription { get; set; }
        public string MiFIDId { get; set; }
        public object SpeculationType { get; set; }
        public object OpenCloseInstruction { get; set; }
        public bool Placed { get; private set; }
        /// <summary>Made anew on each read, so that it has the prices set after the constructor.</summary>
        public QUAREVIAOrderProperties Properties => new StandInOrderProperties(this);
        public void Activate() => throw new NotSupportedException();
        public void SendCareOrderAck() => throw new NotSupportedException();
        public void Reserved45() => throw new NotSupportedException();

        public bool IsWorking => Placed && GWStatus == eOrderStatus.osInOrderBook;

        /// <summary>The program's own value for a key, Nothing when it set none.</summary>
        public object this[string key]
        {
            get => m_Items.TryGetValue(key, out var value) ? value : null;
            set => m_Items[key] = value;
        }

        public void SetState(eOrderStatus status, eOrderEvent last_event)
        {
            GWStatus = status;
            LastEvent = last_event;
        }

        public StandInOrderProperties Snapshot() => new StandInOrderProperties(this, true);

        public void Place()
        {
            if (Placed) throw new InvalidOperationException("The order " + UEName + " is already placed.");
            Placed = true;
            var old = Snapshot();
            SetState(eOrderStatus.osInOrderBook, eOrderEvent.oeAckPlace);
            m_CEL.RaiseOrderChanged(eChangeType.ctAdded, this, old, null, null);
        }

        public void Cancel()
        {
            if (IsWorking) CancelInBook();
        }

        internal void CancelInBook()
        {
            var old = Snapshot();
            SetState(eOrderStatus.osCanceled, eOrderEvent.oeAckCan);
            m_CEL.RaiseOrderChanged(eChangeType.ctChanged, this, old, null, null);
        }

        public QUAREVIAOrderModify PrepareModify() => new StandInOrderModify(this);

        public void Modify(QUAREVIAOrderModify modify)
        {
            var changes = ((StandInOrderModify)modify).Properties;
            if (!IsWorking) return;
            var old = Snapshot();
            Quantity = Math.Max(Convert.ToInt32(changes[eOrderProperty.opQuantity].Value, CultureInfo.InvariantCulture), FilledQuantity);
            if (LimitPrice.HasValue) LimitPrice = Convert.ToDouble(changes[eOrderProperty.opLimitPrice].Value, CultureInfo.InvariantCulture);
            if (StopPrice.HasValue) StopPrice = Convert.ToDouble(changes[eOrderProperty.opStopPrice].Value, CultureInfo.InvariantCulture);
            SetState(FilledQuantity == Quantity ? eOrderStatus.osFilled : eOrderStatus.osInOrderBook, LastEvent);
            m_CEL.RaiseOrderChanged(eChangeType.ctChanged, this, old, null, null);
        }

        /// <summary>One line of the listing.</summary>
        public string Listing() => string.Format(CultureInfo.InvariantCulture,
            "#{0} {1} account={2} instrument={3} side={4} type={5} qty={6} limit={7} stop={8} filled={9} status={10} algo=\"{11}\" mifid={12}",
            Number, UEName, Account?.GWAccountID.ToString(CultureInfo.InvariantCulture) ?? "-", InstrumentName, Side.ToString().Substring(3),
            Type.ToString().Substring(2), Quantity, CQGCELStandIn.Text(LimitPrice), CQGCELStandIn.Text(StopPrice), FilledQuantity,
            GWStatus.ToString().Substring(2), AlgoDescription, MiFIDId ?? "-");
    }

    /// <summary>
    /// An order's properties: live (settable until the order is placed), or a copy of their values
    /// now (settable for a modify, read-only as the properties before a change).
    /// </summary>
    internal class StandInOrderProperties : QUAREVIAOrderProperties
    {
        private readonly Dictionary<eOrderProperty, StandInOrderProperty> m_Items = new Dictionary<eOrderProperty, StandInOrderProperty>();

        public StandInOrderProperties(StandInOrder order, bool copy = false, bool settable = false)
        {
            void Add(eOrderProperty type, Func<object> get, Action<object> set)
            {
                if (!copy)
                {
                    m_Items[type] = new StandInOrderProperty(type, get, set, () => !order.Placed);
                    return;
                }
                object value = get();
                m_Items[type] = new StandInOrderProperty(type, () => value, v => value = v, () => settable);
            }

            Add(eOrderProperty.opQuantity, () => order.Quantity, v => order.Quantity = Convert.ToInt32(v, CultureInfo.InvariantCulture));
            if (order.LimitPrice.HasValue)
                Add(eOrderProperty.opLimitPrice, () => order.LimitPrice, v => order.LimitPrice = Convert.ToDouble(v, CultureInfo.InvariantCulture));
            if (order.StopPrice.HasValue)
                Add(eOrderProperty.opStopPrice, () => order.StopPrice, v => order.StopPrice = Convert.ToDouble(v, CultureInfo.InvariantCulture));
            Add(eOrderProperty.opSpeculationType, () => order.SpeculationType, v => order.SpeculationType = v);
            Add(eOrderProperty.opOpenCloseInstruction, () => order.OpenCloseInstruction, v => order.OpenCloseInstruction = v);
        }

        /// <summary>Nothing for a property that the order doesn't have.</summary>
        public QUAREVIAOrderProperty this[eOrderProperty property_type] =>
            m_Items.TryGetValue(property_type, out var item) ? item : null;

        public IEnumerator GetEnumerator() => m_Items.Values.GetEnumerator();
    }

    internal class StandInOrderProperty : QUAREVIAOrderProperty
    {
        private readonly Func<object> m_Get;
        private readonly Action<object> m_Set;
        private readonly Func<bool> m_CanBeSet;

        public StandInOrderProperty(eOrderProperty type, Func<object> get, Action<object> set, Func<bool> can_be_set)
        {
            Type = type;
            m_Get = get;
            m_Set = set;
            m_CanBeSet = can_be_set;
        }

        public eOrderProperty Type { get; }
        public bool CanBeSet => m_CanBeSet();

        public object Value
        {
            get => m_Get();
            set
            {
                if (!CanBeSet) throw new InvalidOperationException("The property " + Type + " can't be set now.");
                m_Set(value);
            }
        }
    }

    /// <summary>The changes of a modify: a settable copy of the order's properties.</summary>
    internal class StandInOrderModify : QUAREVIAOrderModify
    {
        public StandInOrderModify(StandInOrder order)
        {
            Order = order;
            Properties = new StandInOrderProperties(order, true, true);
        }

        public StandInOrder Order { get; }
        public QUAREVIAOrderProperties Properties { get; }
    }

    internal class StandInFill : QUAREVIAFill
    {
        public StandInFill(StandInOrder order, int quantity, double price)
        {
            Order = order;
            Quantity = quantity;
            Price = price;
        }

        public StandInOrder Order { get; }
        public int Quantity { get; }
        public double Price { get; }

        public object this[eFillColumn column] => column == eFillColumn.fcLastQty ? Quantity : throw new NotSupportedException();
    }

    internal class StandInError : QUAREVIAError
    {
        public StandInError(int code, string description)
        {
            Code = code;
            Description = description;
        }

        public int Code { get; }
        public string Description { get; }
    }

    #endregion

    #region Instruments and accounts

    internal class StandInInstruments : QUAREVIAInstruments
    {
        public readonly List<StandInInstrument> List = new List<StandInInstrument>();

        public QUAREVIAInstrument this[string instrument_name] => Find(instrument_name);

        public StandInInstrument Find(string name) =>
            List.FirstOrDefault(i => string.Equals(i.FullName, name?.Trim(), StringComparison.OrdinalIgnoreCase));
    }

    internal class StandInInstrument : QUAREVIAInstrument
    {
        public string FullName { get; set; }
        public double TickSize { get; set; } = 1;
        public QUAREVIAQuote Bid { get; private set; } = new StandInQuote(null);
        public QUAREVIAQuote Ask { get; private set; } = new StandInQuote(null);
        public QUAREVIAQuote Trade { get; private set; } = new StandInQuote(null);
        public StandInQuotes Quotes { get; } = new StandInQuotes();
        public StandInInstrumentProperties Properties { get; } = new StandInInstrumentProperties();

        public void SetQuotes(double? bid, double? ask, double? trade)
        {
            Bid = new StandInQuote(bid);
            Ask = new StandInQuote(ask);
            Trade = new StandInQuote(trade);
        }

        /// <summary>A price with as many decimals as the tick size has.</summary>
        public string ToDisplayPrice(double price)
        {
            var tick = TickSize.ToString("0.##########", CultureInfo.InvariantCulture);
            int decimals = tick.Contains(".") ? tick.Length - tick.IndexOf('.') - 1 : 0;
            return price.ToString("F" + decimals, CultureInfo.InvariantCulture);
        }

        public double FromDisplayPrice(string price) =>
            double.Parse(price.Replace(',', '.'), NumberStyles.Float, CultureInfo.InvariantCulture);
    }

    internal class StandInQuote : QUAREVIAQuote
    {
        public StandInQuote(double? price)
        {
            IsValid = price.HasValue;
            Price = price ?? 0;
        }

        public bool IsValid { get; }
        public double Price { get; }
        public void Reserved9() => throw new NotSupportedException();
    }

    internal class StandInQuotes : QUAREVIAQuotes
    {
        /// <summary>
        /// Enumerating the quotes throws in this stub, where the API's quote collection yields its
        /// quotes.
        /// </summary>
        public IEnumerator GetEnumerator() => throw new NotSupportedException();
    }

    internal class StandInInstrumentProperties : QUAREVIAInstrumentProperties { }

    internal class StandInAccounts : QUAREVIAAccounts
    {
        public readonly List<StandInAccount> List = new List<StandInAccount>();

        public int Count => List.Count;

        public QUAREVIAAccount this[int gw_account_id] => List.FirstOrDefault(a => a.GWAccountID == gw_account_id);

        public void Set(StandInAccount account)
        {
            List.RemoveAll(a => a.GWAccountID == account.GWAccountID);
            List.Add(account);
        }
    }

    internal class StandInAccount : QUAREVIAAccount
    {
        public int GWAccountID { get; set; }
        public string FcmAccountID { get; set; }
        public string GWAccountName { get; set; }
    }

    #endregion

    #region Algorithmic orders

    internal class StandInAODefinitions : QUAREVIAAlgorithmicOrderDefinitions
    {
        public readonly List<StandInAODefinition> List = new List<StandInAODefinition>();

        public QUAREVIAAlgorithmicOrderDefinition CreateDefinition() => new StandInAODefinition();
        public void Add(QUAREVIAAlgorithmicOrderDefinition definition) => List.Add((StandInAODefinition)definition);
    }

    internal class StandInAODefinition : QUAREVIAAlgorithmicOrderDefinition
    {
        private readonly List<object> m_Values = new List<object>();

        public string Name { get; set; }
        public eAlgorithmicOrderPropertyType Type { get; set; }
        public string Unit { get; set; }
        public object DefaultValue { get; set; }
        public int DefaultValueIndex { get; set; } = -1;

        public void AddValue(string value) => m_Values.Add(value);

        /// <summary>The default: a list's item at DefaultValueIndex, otherwise DefaultValue.</summary>
        public object DefaultObject() =>
            Type == eAlgorithmicOrderPropertyType.aoptList
                ? (DefaultValueIndex >= 0 && DefaultValueIndex < m_Values.Count ? m_Values[DefaultValueIndex] : null)
                : DefaultValue;

        public string DefaultText() => Convert.ToString(DefaultObject(), CultureInfo.InvariantCulture);
    }

    internal class StandInAOParameters : QUAREVIAAlgorithmicOrderParameters
    {
        public int GWAccountID { get; set; }
        public string InstrumentName { get; set; }
        public eOrderSide Side { get; set; }
        public int Quantity { get; set; }
        public eOrderType Type { get; set; }
        public double Price { get; set; }
        public double StopLimitPrice { get; set; }
        public int SpeculationType { get; set; }
        public int OpenCloseInstruction { get; set; }
    }

    internal class StandInAOProperties : QUAREVIAAlgorithmicOrderProperties
    {
        public readonly List<StandInAOProperty> List = new List<StandInAOProperty>();

        public int Count => List.Count;
        public QUAREVIAAlgorithmicOrderProperty this[int index] => List[index];
        public IEnumerator GetEnumerator() => List.GetEnumerator();
    }

    internal class StandInAOProperty : QUAREVIAAlgorithmicOrderProperty
    {
        public string Name { get; set; }
        public object Value { get; set; }
    }

    internal class StandInStrategyDefinitions : QUAREVIAStrategyDefinitions
    {
        public readonly List<StandInStrategyDefinition> List = new List<StandInStrategyDefinition>();

        public QUAREVIAStrategyDefinition this[string id] => List.FirstOrDefault(d => d.Id == id);
        public IEnumerator GetEnumerator() => List.GetEnumerator();
        /// <summary>
        /// Lookup by index throws in this stub, unlike the API's collection, which returns the
        /// definition at that index.
        /// </summary>
        public QUAREVIAStrategyDefinition get_ItemByIndex(int index_) => throw new NotSupportedException();
    }

    internal class StandInStrategyDefinition : QUAREVIAStrategyDefinition
    {
        public string Id { get; set; }
        public string RequestString { get; set; }
        public eStrategyRequestStatus Status { get; set; }
    }

    internal class StandInIntegerCollection : QUAREVIAIntegerCollection
    {
        public readonly List<int> List = new List<int>();

        public int Count => List.Count;
        public IEnumerator GetEnumerator() => List.GetEnumerator();
    }

    internal class StandInStringCollection : QUAREVIAStringCollection
    {
        public readonly List<string> List = new List<string>();

        public int Count => List.Count;
        public IEnumerator GetEnumerator() => List.GetEnumerator();
    }

    #endregion

    #region Configuration and environment

    internal class StandInAPIConfig : QUAREVIAAPIConfig
    {
        public eReadyStatusCheck ReadyStatusCheck { get; set; }
        public bool CollectionsThrowException { get; set; }
        public bool UseOrderSide { get; set; }
        public eDataSubscriptionLevel DefaultInstrumentSubscriptionLevel { get; set; }
        public bool PendingOrderActionEnabled { get; set; }
        public int IgnoreAPIExchange { get; set; }
    }

    internal class StandInEnvironment : QUAREVIAEnvironment
    {
        public eConnectionStatus DataConnectionStatus { get; set; } = eConnectionStatus.csConnectionNotLoggedOn;
        public eConnectionStatus GWConnectionStatus { get; set; } = eConnectionStatus.csConnectionNotLoggedOn;
    }

    #endregion
}
