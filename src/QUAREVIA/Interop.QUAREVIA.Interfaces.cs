/*
 * Declares the COM interfaces behind the QUAREVIA objects, each identified by its Guid and flagged
 * dual, dispatchable and hidden in the type library. Members carry DispId attributes and MarshalAs
 * rules: strings cross as BSTR, object references as interface pointers, and values of varying
 * type as VARIANTs surfaced as object. Several interfaces have no members and serve only as typed
 * handles. Collections offer an indexer at DispId 0, an enumerator at DispId -4, or both, usually
 * beside a Count.
 */
namespace QUAREVIA
{
	using System.Collections;
	using System.Runtime.InteropServices;

	// Default interfaces of the coclasses. Only the members that the program calls are declared;
	// an interface that nobody calls is declared empty.

	[ComImport, Guid("FA1FC3B8-CE1D-4472-9972-DE2DFF41022E"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface ICQGChangedTradeEntries { }

	/// <summary>
	/// Even with no members, an interface like this one and the one above has a use: casting a COM
	/// object to it performs a QueryInterface for its Guid.
	/// </summary>
	[ComImport, Guid("C957E01D-0C66-4F67-990D-C62E2BC2BEEA"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface ICQGCommodities { }

	[ComImport, Guid("07CE43CF-384B-4B0C-8322-6833148437E6"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface ICQGCommodityInstruments { }

	[ComImport, Guid("AA627743-7FA4-41E7-B5FF-312C0EBD0AAA"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface ICQGCondition { }

	[ComImport, Guid("9FC66DBB-4A3B-4962-A433-AC438A7D62D5"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface ICQGConditionDefinitions { }

	[ComImport, Guid("F8474B46-9444-430F-B2A1-5A04DAF66139"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface ICQGConditions { }

	[ComImport, Guid("495D1228-3354-40B0-BB84-996D78169614"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface ICQGConstantVolumeBarsCollection { }

	[ComImport, Guid("9E2F687B-5272-4DDD-9D03-665CB962E4D9"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface ICQGCurveHeaders { }

	[ComImport, Guid("0767D784-0652-4BEA-AA56-2DB356BFA7A8"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface ICQGCustomStudies { }

	[ComImport, Guid("0C63EBDF-03C9-4A6D-9917-C31D4D2586A3"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface ICQGCustomStudy { }

	[ComImport, Guid("2ABA8600-59FC-4FB4-A293-CB8A3B688CB5"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface ICQGDOMQuotes { }

	[ComImport, Guid("DC58353F-AE0E-440A-A4BC-13A4E7644F6F"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface ICQGDataSourceSymbols { }

	[ComImport, Guid("3D56C0DB-F6D1-456C-A50A-4E0522163805"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface ICQGManualFill { }

	[ComImport, Guid("993BD64B-A20A-4E96-BBE3-8A0E67210930"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface ICQGModifiedProperty { }

	[ComImport, Guid("25B60DAD-43B5-4482-8A85-703D4FA3E39B"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface ICQGParameterDefinition { }

	[ComImport, Guid("B723DF4D-A563-43AB-A610-16A04F6901AD"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface ICQGConditionDefinition { }

	[ComImport, Guid("20228A84-0BB1-4243-A1C0-2AF622AB2605"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface ICQGConstantVolumeBars { }

	[ComImport, Guid("3DEECDD9-910C-4BEA-AC75-F7E2EE3AD6D2"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface ICQGQFormulaDefinition { }

	/// <summary>
	/// An order's PrepareModify returns this object and the order's Modify takes it back, with
	/// Properties as the part a caller changes between the two calls.
	/// </summary>
	[ComImport, Guid("DBA8A58D-7B32-434F-8E05-A0EF8F59F7D9"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface ICQGOrderModify
	{
		/// <summary>
		/// The order's properties as they will be after Modify; set the ones to change.
		/// </summary>
		[DispId(1)] QUAREVIAOrderProperties Properties { [return: MarshalAs(UnmanagedType.Interface)] get; }
	}

	[ComImport, Guid("FEAE298C-97A1-4FEE-890F-7A85347DDC04"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface ICQGPosition { }

	[ComImport, Guid("89BCE7DD-4515-48A6-B040-7D3E6CAD5B89"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface ICQGInstrumentProperties { }

	/// <summary>
	/// All three members are getters, so a strategy definition can be inspected but not changed
	/// through this interface.
	/// </summary>
	[ComImport, Guid("D18427EE-EDD2-4D54-8146-7A68FFFB5A23"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface ICQGStrategyDefinition
	{
		/// <summary>
		/// The expression passed to DefineStrategy; the definition is found again by its Id.
		/// </summary>
		[DispId(1)] string RequestString { [return: MarshalAs(UnmanagedType.BStr)] get; }
		[DispId(2)] string Id { [return: MarshalAs(UnmanagedType.BStr)] get; }
		[DispId(3)] eStrategyRequestStatus Status { get; }
	}

	[ComImport, Guid("739C3529-56FB-4F8A-8995-BCF1972AD510"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface ICQGInstrument
	{
		[DispId(1)] string FullName { [return: MarshalAs(UnmanagedType.BStr)] get; }
		[DispId(2)] double TickSize { get; }
		/// <summary>
		/// Trade, Ask and Bid each return a QUAREVIAQuote, whose Price and IsValid getters are
		/// declared on QUAREVIAQuoteClass.
		/// </summary>
		[DispId(3)] QUAREVIAQuote Trade { [return: MarshalAs(UnmanagedType.Interface)] get; }
		[DispId(4)] QUAREVIAQuote Ask { [return: MarshalAs(UnmanagedType.Interface)] get; }
		[DispId(5)] QUAREVIAQuote Bid { [return: MarshalAs(UnmanagedType.Interface)] get; }
		/// <summary>
		/// Both conversions use the instrument's own display format; a display price is a string.
		/// </summary>
		[DispId(6)][return: MarshalAs(UnmanagedType.BStr)]
		string ToDisplayPrice([In] double price_);
		[DispId(7)]
		double FromDisplayPrice([In, MarshalAs(UnmanagedType.BStr)] string display_price);
	}

	/// <summary>
	/// DispId 0 is DISPID_VALUE, the default member, so late-bound callers reach this indexer
	/// without naming it.
	/// </summary>
	[ComImport, Guid("52053F6C-AF86-4EA4-A042-109941679C6E"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface ICQGInstruments
	{
		/// <summary>
		/// Lookup by instrument name; a name that is not subscribed gives null.
		/// </summary>
		[DispId(0)] QUAREVIAInstrument this[[In, MarshalAs(UnmanagedType.BStr)] string instrument_name] { [return: MarshalAs(UnmanagedType.Interface)] get; }
	}

	/// <summary>
	/// An account exposes two string identifiers, both read-only and marshaled as BSTR.
	/// </summary>
	[ComImport, Guid("38303833-2DD9-475A-8DDF-722129A10200"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface ICQGAccount
	{
		[DispId(1)] string FcmAccountID { [return: MarshalAs(UnmanagedType.BStr)] get; }
		[DispId(2)] string GWAccountName { [return: MarshalAs(UnmanagedType.BStr)] get; }
	}

	[ComImport, Guid("448B5C12-B97C-483E-A0B0-A75901316BA0"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface ICQGAccounts
	{
		/// <summary>
		/// Keyed by the account's GW ID, not by position.
		/// </summary>
		[DispId(0)] QUAREVIAAccount this[[In] int gw_account_id] { [return: MarshalAs(UnmanagedType.Interface)] get; }
		/// <summary>
		/// Because items are looked up by GW ID, Count gives the number of accounts, but a loop
		/// from 0 to Count - 1 does not visit them; with accounts of GW IDs 12 and 40, Count is 2
		/// while this[0] and this[1] match neither.
		/// </summary>
		[DispId(1)] int Count { get; }
	}

	/// <summary>
	/// column_ selects one column per call; the VARIANT result comes back boxed as object, so the
	/// caller casts it to the type that column holds.
	/// </summary>
	[ComImport, Guid("1A8A84EF-597E-4550-BBC0-774244FFABC2"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface ICQGFill
	{
		/// <summary>
		/// One column of the fill, returned as a VARIANT.
		/// </summary>
		[DispId(0)] object this[[In] eFillColumn column_] { [return: MarshalAs(UnmanagedType.Struct)] get; }
	}

	[ComImport, Guid("7B0AD061-6E06-4F09-ABD9-AB46073D9F25"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface ICQGError
	{
		/// <summary>
		/// An error exposes a numeric Code and a text Description, both read-only.
		/// </summary>
		[DispId(1)] int Code { get; }
		[DispId(2)] string Description { [return: MarshalAs(UnmanagedType.BStr)] get; }
	}

	[ComImport, Guid("3DE378B1-3257-472D-A6F2-A89CC9B8FD73"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface ICQGAlgorithmicOrderParameters
	{
		[DispId(1)] string InstrumentName { [return: MarshalAs(UnmanagedType.BStr)] get; }
		[DispId(2)] int GWAccountID { get; }
		[DispId(3)] eOrderSide Side { get; }
		[DispId(4)] eOrderType Type { get; }
		[DispId(5)] int Quantity { get; }
		/// <summary>
		/// The stop price for stop and stop-limit orders, the limit price for limit orders.
		/// </summary>
		[DispId(6)] double Price { get; }
		[DispId(7)] double StopLimitPrice { get; }
		/// <summary>
		/// SpeculationType and OpenCloseInstruction are plain ints rather than enum types, so their
		/// values are not checked against any enum when read.
		/// </summary>
		[DispId(8)] int SpeculationType { get; }
		[DispId(9)] int OpenCloseInstruction { get; }
	}

	[ComImport, Guid("BA1FCE1B-4139-4B3E-9EEC-7E614F9D1E09"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface ICQGAlgorithmicOrderProperties : IEnumerable
	{
		/// <summary>
		/// The new modifier hides IEnumerable.GetEnumerator, so this declaration with DispId -4 and
		/// EnumeratorToEnumVariantMarshaler is the one used; the marshaler wraps the component's
		/// IEnumVARIANT as the IEnumerator that foreach consumes.
		/// </summary>
		[DispId(-4)][return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
		new IEnumerator GetEnumerator();
		/// <summary>
		/// By position, in the order of the registered definitions.
		/// </summary>
		[DispId(0)] QUAREVIAAlgorithmicOrderProperty this[[In] int index_] { [return: MarshalAs(UnmanagedType.Interface)] get; }
		/// <summary>
		/// Since the indexer is positional, indexes 0 to Count - 1 are valid; with 3 properties,
		/// this[2] is the last.
		/// </summary>
		[DispId(1)] int Count { get; }
	}

	[ComImport, Guid("3F2AF419-087D-4D8D-9F9F-831159021889"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface ICQGAlgorithmicOrderProperty
	{
		[DispId(1)] string Name { [return: MarshalAs(UnmanagedType.BStr)] get; }
		/// <summary>
		/// Value is a VARIANT returned as object; Name tells which property it belongs to, and the
		/// caller casts accordingly.
		/// </summary>
		[DispId(2)] object Value { [return: MarshalAs(UnmanagedType.Struct)] get; }
	}

	[ComImport, Guid("3E7CBB53-99AB-465A-9122-94533E01A354"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface ICQGAlgorithmicOrderDefinitions
	{
		/// <summary>
		/// Makes a definition that belongs to no collection until it is passed to Add.
		/// </summary>
		[DispId(1)][return: MarshalAs(UnmanagedType.Interface)]
		QUAREVIAAlgorithmicOrderDefinition CreateDefinition();
		/// <summary>
		/// Add takes the definition as an interface pointer and returns nothing, so a failure on
		/// the component's side surfaces only as a COM exception.
		/// </summary>
		[DispId(2)]
		void Add([In, MarshalAs(UnmanagedType.Interface)] QUAREVIAAlgorithmicOrderDefinition algo_order_definition);
	}

	[ComImport, Guid("95F1E959-5021-40B9-ACA6-EA12527313C6"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface ICQGAlgorithmicOrderDefinition
	{
		/// <summary>
		/// Every member of a definition is write-only: values can be set but not read back through
		/// this interface.
		/// </summary>
		[DispId(1)] string Name { [param: MarshalAs(UnmanagedType.BStr)] set; }
		[DispId(2)] eAlgorithmicOrderPropertyType Type { set; }
		[DispId(3)] string Unit { [param: MarshalAs(UnmanagedType.BStr)] set; }
		/// <summary>
		/// DefaultValue is marshaled as a VARIANT, so the object assigned must be of a type COM can
		/// convert, such as a number or string.
		/// </summary>
		[DispId(4)] object DefaultValue { [param: MarshalAs(UnmanagedType.Struct)] set; }
		/// <summary>
		/// For list properties: the values are added one by one, and the default is chosen by
		/// its index among them.
		/// </summary>
		[DispId(5)] int DefaultValueIndex { set; }
		/// <summary>
		/// Each call adds one value to the list that DefaultValueIndex selects from.
		/// </summary>
		[DispId(6)]
		void AddValue([In, MarshalAs(UnmanagedType.BStr)] string value_);
	}

	[ComImport, Guid("6599987A-E8DD-4948-958E-01938DAAF04F"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface ICQGIntegerCollection : IEnumerable
	{
		/// <summary>
		/// No indexer is declared, so this redeclared enumerator at DispId -4 is the only way to
		/// read the values; each item comes out of it as a boxed object.
		/// </summary>
		[DispId(-4)][return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
		new IEnumerator GetEnumerator();
		[DispId(1)] int Count { get; }
	}

	/// <summary>
	/// Value is both readable and writable as a VARIANT, unlike most members here, which are
	/// getters only.
	/// </summary>
	[ComImport, Guid("66E2F947-0447-437A-81BA-D5E4317C2C64"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface ICQGOrderProperty
	{
		/// <summary>
		/// Setting Value is meant only where CanBeSet is true.
		/// </summary>
		[DispId(1)] object Value { [return: MarshalAs(UnmanagedType.Struct)] get; [param: MarshalAs(UnmanagedType.Struct)] set; }
		[DispId(2)] bool CanBeSet { get; }
	}

	[ComImport, Guid("A55896B6-068B-4813-BB94-3C1EC4F4ECA9"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface ICQGEnvironment
	{
		/// <summary>
		/// These getters give the current data and GW connection states, the same eConnectionStatus
		/// values that DataConnectionStatusChanged and GWConnectionStatusChanged deliver when a
		/// state changes.
		/// </summary>
		[DispId(1)] eConnectionStatus DataConnectionStatus { get; }
		[DispId(2)] eConnectionStatus GWConnectionStatus { get; }
	}

	[ComImport, Guid("6005E27B-17C7-4F8B-B510-E6BD6F46BBED"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface ICQGAPIConfig
	{
		/// <summary>
		/// Set before Startup; the program only writes these settings.
		/// </summary>
		[DispId(1)] eReadyStatusCheck ReadyStatusCheck { set; }
		/// <summary>
		/// Like ReadyStatusCheck, these settings are set-only, so there is no getter to confirm
		/// which value the component holds.
		/// </summary>
		[DispId(2)] bool CollectionsThrowException { set; }
		[DispId(3)] bool UseOrderSide { set; }
		[DispId(4)] eDataSubscriptionLevel DefaultInstrumentSubscriptionLevel { set; }
		[DispId(5)] bool PendingOrderActionEnabled { set; }
	}
}
