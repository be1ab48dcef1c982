namespace QUAREVIA
{
	using System.Runtime.InteropServices;

	/// <summary>
	/// The CEL, the API's entry object. Its events come through _ICQGCELEvents_Event.
	/// </summary>
	[ComImport, Guid("477C1608-EAE1-4DA8-B9F7-55328AD1D8F5"), CoClass(typeof(CQGCELClass))]
	public interface CQGCEL : ICQGCEL, _ICQGCELEvents_Event { }

	/// <summary>
	/// The CLSID is the one QUAREVIAWorkingOrders.InitializeCQGCEL activates.
	/// </summary>
	[ComImport, Guid("66788B5C-4C99-4663-84C2-7DEDF4EA30F8"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
	public class CQGCELClass { }

	[ComImport, Guid("477C1608-EAE1-4DA8-B9F7-55328AD1D8F5"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface ICQGCEL
	{
		/// <summary>
		/// Settings are written before Startup; CELStarted reports the end of a successful start.
		/// </summary>
		[DispId(1)] QUAREVIAAPIConfig APIConfiguration { [return: MarshalAs(UnmanagedType.Interface)] get; }
		[DispId(2)]
		void Startup();
		[DispId(3)]
		void Shutdown();
		[DispId(4)] bool IsStarted { get; }
		[DispId(5)] QUAREVIAEnvironment Environment { [return: MarshalAs(UnmanagedType.Interface)] get; }
		[DispId(6)] QUAREVIAAccounts Accounts { [return: MarshalAs(UnmanagedType.Interface)] get; }
		/// <summary>
		/// Raising the level subscribes accounts; AccountChanged reports them.
		/// </summary>
		[DispId(7)] eAccountSubscriptionLevel AccountSubscriptionLevel { set; }
		[DispId(8)] QUAREVIAInstruments Instruments { [return: MarshalAs(UnmanagedType.Interface)] get; }
		/// <summary>
		/// Subscribes an instrument; the answer is InstrumentSubscribed or IncorrectSymbol.
		/// </summary>
		[DispId(9)]
		void NewInstrument([In, MarshalAs(UnmanagedType.BStr)] string instrument_name);
		/// <summary>
		/// Requests the definition of a strategy expression; the answer is StrategyDefinitionProgress.
		/// </summary>
		[DispId(10)]
		void DefineStrategy([In, MarshalAs(UnmanagedType.BStr)] string strategy_expression);
		[DispId(11)] QUAREVIAStrategyDefinitions AllStrategyDefinitions { [return: MarshalAs(UnmanagedType.Interface)] get; }
		[DispId(12)] QUAREVIAOrders Orders { [return: MarshalAs(UnmanagedType.Interface)] get; }
		/// <summary>
		/// Makes an order that is sent only by its Place. Limit and stop prices are ignored for
		/// order types that have none.
		/// </summary>
		[DispId(13)][return: MarshalAs(UnmanagedType.Interface)]
		QUAREVIAOrder CreateOrderByInstrumentName([In] eOrderType order_type, [In, MarshalAs(UnmanagedType.BStr)] string instrument_name, [In, MarshalAs(UnmanagedType.Interface)] QUAREVIAAccount quarevia_account, [In] int quantity_, [In] eOrderSide order_side, [In] double limit_price, [In] double stop_price, [In, MarshalAs(UnmanagedType.BStr)] string ue_name);
		[DispId(14)][return: MarshalAs(UnmanagedType.Interface)]
		QUAREVIAAlgorithmicOrderDefinitions CreateAlgorithmicOrderDefinitions();
		/// <summary>
		/// Registers an algorithmic order type under its GUID, with one definition per custom
		/// property; the answer is AlgorithmicOrderRegistrationComplete.
		/// </summary>
		[DispId(15)]
		void RegisterAlgorithmicOrder([In, MarshalAs(UnmanagedType.BStr)] string algo_order_guid, [In, MarshalAs(UnmanagedType.BStr)] string algo_order_name, [In, MarshalAs(UnmanagedType.BStr)] string algo_order_short_name, [In, MarshalAs(UnmanagedType.BStr)] string algo_order_description, [In, MarshalAs(UnmanagedType.Interface)] QUAREVIAAlgorithmicOrderDefinitions algo_order_definitions, [In] int flags_);
		[DispId(16)]
		void UnregisterAlgorithmicOrder([In, MarshalAs(UnmanagedType.BStr)] string algo_order_guid);
	}
}
