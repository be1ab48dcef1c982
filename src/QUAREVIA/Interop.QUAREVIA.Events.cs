/*
 * Declares the callback surface through which the CEL component reports startup, connection,
 * account, instrument, order, algorithmic-order, bar and tick updates to the program.
 * _ICQGCELEvents is the dispatch-only source interface whose methods the component invokes by
 * DispId. Each of its 21 methods has a delegate type declared above it, and _ICQGCELEvents_Event
 * exposes one .NET event per method using those delegates. The ComEventInterface attribute names
 * _ICQGCELEvents_EventProvider as the type that adds and removes handlers, so a handler attached
 * to an event is reached when the component calls the source method of the same name.
 */
namespace QUAREVIA
{
	using System;
	using System.Runtime.InteropServices;

	/// <summary>
	/// ComVisible(false) keeps these delegate types out of what .NET exposes to COM; they serve
	/// only as handler types for the events of _ICQGCELEvents_Event.
	/// </summary>
	[ComVisible(false)]
	public delegate void _ICQGCELEvents_CELStartedEventHandler();

	/// <summary>
	/// quarevia_error is typed object to match the IDispatch marshaling of DataError in the source
	/// interface, so a handler gets a late-bound object here, while OrderChanged and the other
	/// error-carrying events pass a typed QUAREVIAError.
	/// </summary>
	[ComVisible(false)]
	public delegate void _ICQGCELEvents_DataErrorEventHandler(object quarevia_error, string error_description);

	/// <summary>
	/// The data connection and the GW connection report through two separate events that share the
	/// eConnectionStatus type; ICQGEnvironment exposes the same two values for reading the current
	/// state.
	/// </summary>
	[ComVisible(false)]
	public delegate void _ICQGCELEvents_DataConnectionStatusChangedEventHandler(eConnectionStatus new_status);

	[ComVisible(false)]
	public delegate void _ICQGCELEvents_GWConnectionStatusChangedEventHandler(eConnectionStatus new_status);

	[ComVisible(false)]
	public delegate void _ICQGCELEvents_AccountChangedEventHandler(eAccountChangeType change_type, QUAREVIAAccount quarevia_account, QUAREVIAPosition quarevia_position);

	[ComVisible(false)]
	public delegate void _ICQGCELEvents_IncorrectSymbolEventHandler(string symbol);

	[ComVisible(false)]
	public delegate void _ICQGCELEvents_InstrumentSubscribedEventHandler(string quarevia_symbol, QUAREVIAInstrument quarevia_instrument);

	[ComVisible(false)]
	public delegate void _ICQGCELEvents_InstrumentChangedEventHandler(QUAREVIAInstrument quarevia_instrument, QUAREVIAQuotes quarevia_quotes, QUAREVIAInstrumentProperties quarevia_instrument_properties);

	[ComVisible(false)]
	public delegate void _ICQGCELEvents_InstrumentDOMChangedEventHandler(QUAREVIAInstrument quarevia_instrument, CQGDOMQuotes prev_asks, CQGDOMQuotes prev_bids);

	/// <summary>
	/// The parameters are the change type, the order, its previous properties, a fill and an error
	/// object, in the same order as OrderChanged in the source interface, so a handler can tell
	/// what changed by comparing the order with old_properties.
	/// </summary>
	[ComVisible(false)]
	public delegate void _ICQGCELEvents_OrderChangedEventHandler(eChangeType change_type, QUAREVIAOrder quarevia_order, QUAREVIAOrderProperties old_properties, QUAREVIAFill quarevia_fill, QUAREVIAError quarevia_error);

	[ComVisible(false)]
	public delegate void _ICQGCELEvents_AllOrdersCanceledEventHandler(eOrderSideFilter order_side_filter, QUAREVIAIntegerCollection gw_account_ids, QUAREVIAStringCollection instrument_names);

	[ComVisible(false)]
	public delegate void _ICQGCELEvents_StrategyDefinitionProgressEventHandler(QUAREVIAStrategyDefinition quarevia_definition, QUAREVIAError quarevia_error);

	[ComVisible(false)]
	public delegate void _ICQGCELEvents_AlgorithmicOrderRegistrationCompleteEventHandler(string guid_, QUAREVIAError quarevia_error);

	[ComVisible(false)]
	public delegate void _ICQGCELEvents_AlgorithmicOrderPlacedEventHandler(string guid_, QUAREVIAAlgorithmicOrderParameters main_params, QUAREVIAAlgorithmicOrderProperties custom_props);

	[ComVisible(false)]
	public delegate void _ICQGCELEvents_RangeBarsInsertedEventHandler(QUAREVIARangeBars quarevia_range_bars, int index_);

	[ComVisible(false)]
	public delegate void _ICQGCELEvents_RangeBarsRemovedEventHandler(QUAREVIARangeBars quarevia_range_bars, int index_);

	[ComVisible(false)]
	public delegate void _ICQGCELEvents_TicksRemovedEventHandler(QUAREVIATicks quarevia_ticks, int removed_ticks_count);

	/// <summary>
	/// The new line time arrives as a DateTime converted from the COM value by the default
	/// marshaling.
	/// </summary>
	[ComVisible(false)]
	public delegate void _ICQGCELEvents_LineTimeChangedEventHandler(DateTime new_line_time);

	[ComVisible(false)]
	public delegate void _ICQGCELEvents_IsReadyEventHandler();

	[ComVisible(false)]
	public delegate void _ICQGCELEvents_OnIdleEventHandler();

	[ComVisible(false)]
	public delegate void _ICQGCELEvents_CommodityInstrumentsResolvedEventHandler(string commodity_name, QUAREVIACommodityInstruments quarevia_commodity_instruments);

	/// <summary>
	/// The CEL's source interface. The CEL calls these methods on each advised sink.
	/// </summary>
	[ComImport, Guid("63BF399F-0DCF-4C3B-BC32-E054B22D0174"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDispatchable)]
	public interface _ICQGCELEvents
	{
		/// <summary>
		/// The interface is InterfaceIsIDispatch, so each call arrives through IDispatch by the
		/// DispId given here; changing a DispId makes the component's call land on a different
		/// method or on none.
		/// </summary>
		[DispId(1)] void CELStarted();
		/// <summary>
		/// MarshalAs IDispatch delivers the error as a plain dispatch object rather than a typed
		/// interface, and BStr marshals the description as a COM string.
		/// </summary>
		[DispId(2)] void DataError([In, MarshalAs(UnmanagedType.IDispatch)] object quarevia_error, [In, MarshalAs(UnmanagedType.BStr)] string error_description);
		[DispId(3)] void DataConnectionStatusChanged([In] eConnectionStatus new_status);
		[DispId(4)] void GWConnectionStatusChanged([In] eConnectionStatus new_status);
		[DispId(5)] void AccountChanged([In] eAccountChangeType change_type, [In, MarshalAs(UnmanagedType.Interface)] QUAREVIAAccount quarevia_account, [In, MarshalAs(UnmanagedType.Interface)] QUAREVIAPosition quarevia_position);
		[DispId(6)] void IncorrectSymbol([In, MarshalAs(UnmanagedType.BStr)] string symbol);
		[DispId(7)] void InstrumentSubscribed([In, MarshalAs(UnmanagedType.BStr)] string quarevia_symbol, [In, MarshalAs(UnmanagedType.Interface)] QUAREVIAInstrument quarevia_instrument);
		[DispId(8)] void InstrumentChanged([In, MarshalAs(UnmanagedType.Interface)] QUAREVIAInstrument quarevia_instrument, [In, MarshalAs(UnmanagedType.Interface)] QUAREVIAQuotes quarevia_quotes, [In, MarshalAs(UnmanagedType.Interface)] QUAREVIAInstrumentProperties quarevia_instrument_properties);
		[DispId(9)] void InstrumentDOMChanged([In, MarshalAs(UnmanagedType.Interface)] QUAREVIAInstrument quarevia_instrument, [In, MarshalAs(UnmanagedType.Interface)] CQGDOMQuotes prev_asks, [In, MarshalAs(UnmanagedType.Interface)] CQGDOMQuotes prev_bids);
		[DispId(10)] void OrderChanged([In] eChangeType change_type, [In, MarshalAs(UnmanagedType.Interface)] QUAREVIAOrder quarevia_order, [In, MarshalAs(UnmanagedType.Interface)] QUAREVIAOrderProperties old_properties, [In, MarshalAs(UnmanagedType.Interface)] QUAREVIAFill quarevia_fill, [In, MarshalAs(UnmanagedType.Interface)] QUAREVIAError quarevia_error);
		[DispId(11)] void AllOrdersCanceled([In] eOrderSideFilter order_side_filter, [In, MarshalAs(UnmanagedType.Interface)] QUAREVIAIntegerCollection gw_account_ids, [In, MarshalAs(UnmanagedType.Interface)] QUAREVIAStringCollection instrument_names);
		[DispId(12)] void StrategyDefinitionProgress([In, MarshalAs(UnmanagedType.Interface)] QUAREVIAStrategyDefinition quarevia_definition, [In, MarshalAs(UnmanagedType.Interface)] QUAREVIAError quarevia_error);
		[DispId(13)] void AlgorithmicOrderRegistrationComplete([In, MarshalAs(UnmanagedType.BStr)] string guid_, [In, MarshalAs(UnmanagedType.Interface)] QUAREVIAError quarevia_error);
		[DispId(14)] void AlgorithmicOrderPlaced([In, MarshalAs(UnmanagedType.BStr)] string guid_, [In, MarshalAs(UnmanagedType.Interface)] QUAREVIAAlgorithmicOrderParameters main_params, [In, MarshalAs(UnmanagedType.Interface)] QUAREVIAAlgorithmicOrderProperties custom_props);
		/// <summary>
		/// index_ is a plain int passed by value; RangeBarsInserted and RangeBarsRemoved share the
		/// same shape and differ only in DispId.
		/// </summary>
		[DispId(15)] void RangeBarsInserted([In, MarshalAs(UnmanagedType.Interface)] QUAREVIARangeBars quarevia_range_bars, [In] int index_);
		[DispId(16)] void RangeBarsRemoved([In, MarshalAs(UnmanagedType.Interface)] QUAREVIARangeBars quarevia_range_bars, [In] int index_);
		/// <summary>
		/// TicksRemoved reports how many ticks were removed, not an index, unlike the two range bar
		/// callbacks before it.
		/// </summary>
		[DispId(17)] void TicksRemoved([In, MarshalAs(UnmanagedType.Interface)] QUAREVIATicks quarevia_ticks, [In] int removed_ticks_count);
		/// <summary>
		/// DateTime without MarshalAs uses the default COM mapping, an OLE Automation DATE.
		/// </summary>
		[DispId(18)] void LineTimeChanged([In] DateTime new_line_time);
		/// <summary>
		/// IsReady and OnIdle carry no arguments, so a handler learns only that the call happened.
		/// </summary>
		[DispId(19)] void IsReady();
		[DispId(20)] void OnIdle();
		[DispId(21)] void CommodityInstrumentsResolved([In, MarshalAs(UnmanagedType.BStr)] string commodity_name, [In, MarshalAs(UnmanagedType.Interface)] QUAREVIACommodityInstruments quarevia_commodity_instruments);
	}

	/// <summary>
	/// The events as .NET events; _ICQGCELEvents_EventProvider joins them to the connection point.
	/// </summary>
	[ComEventInterface(typeof(_ICQGCELEvents), typeof(_ICQGCELEvents_EventProvider)), ComVisible(false), TypeLibType(TypeLibTypeFlags.FHidden)]
	public interface _ICQGCELEvents_Event
	{
		/// <summary>
		/// Each event has the same name as a method of _ICQGCELEvents and uses the delegate
		/// declared for it, so a handler on CELStarted receives the component's DispId 1 call and
		/// one on CommodityInstrumentsResolved receives DispId 21.
		/// </summary>
		event _ICQGCELEvents_CELStartedEventHandler CELStarted;
		event _ICQGCELEvents_DataErrorEventHandler DataError;
		event _ICQGCELEvents_DataConnectionStatusChangedEventHandler DataConnectionStatusChanged;
		event _ICQGCELEvents_GWConnectionStatusChangedEventHandler GWConnectionStatusChanged;
		event _ICQGCELEvents_AccountChangedEventHandler AccountChanged;
		event _ICQGCELEvents_IncorrectSymbolEventHandler IncorrectSymbol;
		event _ICQGCELEvents_InstrumentSubscribedEventHandler InstrumentSubscribed;
		event _ICQGCELEvents_InstrumentChangedEventHandler InstrumentChanged;
		event _ICQGCELEvents_InstrumentDOMChangedEventHandler InstrumentDOMChanged;
		event _ICQGCELEvents_OrderChangedEventHandler OrderChanged;
		event _ICQGCELEvents_AllOrdersCanceledEventHandler AllOrdersCanceled;
		event _ICQGCELEvents_StrategyDefinitionProgressEventHandler StrategyDefinitionProgress;
		event _ICQGCELEvents_AlgorithmicOrderRegistrationCompleteEventHandler AlgorithmicOrderRegistrationComplete;
		event _ICQGCELEvents_AlgorithmicOrderPlacedEventHandler AlgorithmicOrderPlaced;
		event _ICQGCELEvents_RangeBarsInsertedEventHandler RangeBarsInserted;
		event _ICQGCELEvents_RangeBarsRemovedEventHandler RangeBarsRemoved;
		event _ICQGCELEvents_TicksRemovedEventHandler TicksRemoved;
		event _ICQGCELEvents_LineTimeChangedEventHandler LineTimeChanged;
		event _ICQGCELEvents_IsReadyEventHandler IsReady;
		event _ICQGCELEvents_OnIdleEventHandler OnIdle;
		event _ICQGCELEvents_CommodityInstrumentsResolvedEventHandler CommodityInstrumentsResolved;
	}
}
