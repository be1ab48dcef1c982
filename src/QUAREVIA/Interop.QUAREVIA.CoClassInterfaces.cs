/*
 * Gives each CEL object interface a coclass interface: an empty interface that derives from the
 * interface holding the members, so every call goes through the base interface and a cast to it
 * queries the COM object for its Guid. Where CoClass is applied, C# allows new on the interface
 * itself. That compiles to creating the named class and casting the result. The interfaces from
 * QUAREVIAManualFills onward lack the attribute, so their instances come only from the API's
 * properties, methods and event arguments. Many of these types are parameter or return types of
 * the CEL's methods and of the event sink's callbacks.
 */
namespace QUAREVIA
{
	using System.Runtime.InteropServices;

	// Coclass interfaces. Each one carries the Guid of its default interface and adds no member
	// of its own; CoClass names the class where one is declared.

	[ComImport, Guid("FA1FC3B8-CE1D-4472-9972-DE2DFF41022E"), CoClass(typeof(QUAREVIAChangedTradeEntriesClass))]
	public interface QUAREVIAChangedTradeEntries : ICQGChangedTradeEntries { }

	/// <summary>
	/// Writing new QUAREVIACommodities() compiles to new QUAREVIACommoditiesClass() cast to this
	/// interface; that is the whole effect of the CoClass attribute here.
	/// </summary>
	[ComImport, Guid("C957E01D-0C66-4F67-990D-C62E2BC2BEEA"), CoClass(typeof(QUAREVIACommoditiesClass))]
	public interface QUAREVIACommodities : ICQGCommodities { }

	/// <summary>
	/// Passed, with the commodity name, to CommodityInstrumentsResolved handlers.
	/// </summary>
	[ComImport, Guid("07CE43CF-384B-4B0C-8322-6833148437E6"), CoClass(typeof(QUAREVIACommodityInstrumentsClass))]
	public interface QUAREVIACommodityInstruments : ICQGCommodityInstruments { }

	[ComImport, Guid("AA627743-7FA4-41E7-B5FF-312C0EBD0AAA"), CoClass(typeof(QUAREVIAConditionClass))]
	public interface QUAREVIACondition : ICQGCondition { }

	[ComImport, Guid("9FC66DBB-4A3B-4962-A433-AC438A7D62D5"), CoClass(typeof(QUAREVIAConditionDefinitionsClass))]
	public interface QUAREVIAConditionDefinitions : ICQGConditionDefinitions { }

	[ComImport, Guid("F8474B46-9444-430F-B2A1-5A04DAF66139"), CoClass(typeof(QUAREVIAConditionsClass))]
	public interface QUAREVIAConditions : ICQGConditions { }

	[ComImport, Guid("495D1228-3354-40B0-BB84-996D78169614"), CoClass(typeof(QUAREVIAConstantVolumeBarsCollectionClass))]
	public interface QUAREVIAConstantVolumeBarsCollection : ICQGConstantVolumeBarsCollection { }

	[ComImport, Guid("9E2F687B-5272-4DDD-9D03-665CB962E4D9"), CoClass(typeof(QUAREVIACurveHeadersClass))]
	public interface QUAREVIACurveHeaders : ICQGCurveHeaders { }

	[ComImport, Guid("0767D784-0652-4BEA-AA56-2DB356BFA7A8"), CoClass(typeof(QUAREVIACustomStudiesClass))]
	public interface QUAREVIACustomStudies : ICQGCustomStudies { }

	[ComImport, Guid("0C63EBDF-03C9-4A6D-9917-C31D4D2586A3"), CoClass(typeof(QUAREVIACustomStudyClass))]
	public interface QUAREVIACustomStudy : ICQGCustomStudy { }

	/// <summary>
	/// The type of the prev_asks and prev_bids arguments of InstrumentDOMChanged.
	/// </summary>
	[ComImport, Guid("2ABA8600-59FC-4FB4-A293-CB8A3B688CB5"), CoClass(typeof(CQGDOMQuotesClass))]
	public interface CQGDOMQuotes : ICQGDOMQuotes { }

	[ComImport, Guid("DC58353F-AE0E-440A-A4BC-13A4E7644F6F"), CoClass(typeof(QUAREVIADataSourceSymbolsClass))]
	public interface QUAREVIADataSourceSymbols : ICQGDataSourceSymbols { }

	[ComImport, Guid("416B7334-2625-49BD-8825-52945119A384"), CoClass(typeof(QUAREVIAManualFillsCollectionClass))]
	public interface QUAREVIAManualFillsCollection : ICQGManualFillsCollection { }

	[ComImport, Guid("17E30C78-4F87-4E3C-9653-9F44B07AAA69"), CoClass(typeof(QUAREVIAModifiedPropertiesClass))]
	public interface QUAREVIAModifiedProperties : ICQGModifiedProperties { }

	/// <summary>
	/// CreateOrderByInstrumentName returns this type, and OrderChanged passes it to handlers.
	/// </summary>
	[ComImport, Guid("22A4B3F8-AE16-44F0-9022-951FCB651615"), CoClass(typeof(QUAREVIAOrderClass))]
	public interface QUAREVIAOrder : ICQGOrder { }

	[ComImport, Guid("7A55585B-9D0A-4A53-9CB6-FB7CEE5398CE"), CoClass(typeof(QUAREVIAOrderChainClass))]
	public interface QUAREVIAOrderChain : ICQGOrderChain { }

	[ComImport, Guid("A425114A-831F-4E92-83E7-7026B9456649"), CoClass(typeof(QUAREVIAOrderConstructorClass))]
	public interface QUAREVIAOrderConstructor : ICQGOrderConstructor { }

	/// <summary>
	/// OrderChanged hands an instance of this type as old_properties, beside the order itself.
	/// </summary>
	[ComImport, Guid("E6517C29-498D-4845-A4C4-5DD076250069"), CoClass(typeof(QUAREVIAOrderPropertiesClass))]
	public interface QUAREVIAOrderProperties : ICQGOrderProperties { }

	[ComImport, Guid("8D1AE1AB-3AD1-45CF-9AA9-8BF73CEDA18A"), CoClass(typeof(QUAREVIAOrderStatisticsClass))]
	public interface QUAREVIAOrderStatistics : ICQGOrderStatistics { }

	[ComImport, Guid("CE04FF2B-4819-4097-8C1B-D570B9EA7BDE"), CoClass(typeof(QUAREVIAOrdersClass))]
	public interface QUAREVIAOrders : ICQGOrders { }

	[ComImport, Guid("01828F6E-4FD8-4156-80F3-8212B71EF585"), CoClass(typeof(QUAREVIAOrdersQueryClass))]
	public interface QUAREVIAOrdersQuery : ICQGOrdersQuery { }

	[ComImport, Guid("F73B036C-5C76-4768-913A-D7EBABADBE8D"), CoClass(typeof(QUAREVIAPositionsClass))]
	public interface QUAREVIAPositions : ICQGPositions { }

	[ComImport, Guid("A40716A6-5F5D-4BEC-96ED-F72D2F77FB46"), CoClass(typeof(QUAREVIAQuoteClass))]
	public interface QUAREVIAQuote : ICQGQuote { }

	/// <summary>
	/// From here on no CoClass is given, so new on these interfaces does not compile.
	/// </summary>
	[ComImport, Guid("0D916E96-72C7-41D1-852A-1396B6031AFF")]
	public interface QUAREVIAManualFills : ICQGManualFills { }

	[ComImport, Guid("7F084615-EDC8-419B-8345-CFFE8A2D3F26")]
	public interface QUAREVIAPointAndFigureBars : ICQGPointAndFigureBars { }

	/// <summary>
	/// RangeBarsInserted and RangeBarsRemoved pass this type together with an index.
	/// </summary>
	[ComImport, Guid("906D1142-96BF-438C-B961-D04633B6B8D0")]
	public interface QUAREVIARangeBars : ICQGRangeBars { }

	[ComImport, Guid("469918DE-F830-4B84-A2A2-037DB34E327E")]
	public interface QUAREVIARenkoBars : ICQGRenkoBars { }

	[ComImport, Guid("3E0AC594-6C1A-470A-A019-B3389D04E9B6")]
	public interface QUAREVIASubMinuteBars : ICQGSubMinuteBars { }

	/// <summary>
	/// TicksRemoved passes this type with the count of removed ticks.
	/// </summary>
	[ComImport, Guid("122AB939-92E9-4C18-B765-B9A6F87E505D")]
	public interface QUAREVIATicks : ICQGTicks { }

	[ComImport, Guid("E422A619-639B-4A2E-BF3B-E6D773E3310F")]
	public interface QUAREVIATimedBars : ICQGTimedBars { }

	[ComImport, Guid("9163DF55-96EA-4810-8645-9B4ECD1F00D3")]
	public interface CQGTFlowBars : ICQGTFlowBars { }

	/// <summary>
	/// InstrumentChanged passes this as the quotes of the changed instrument.
	/// </summary>
	[ComImport, Guid("7E1318D2-DA8E-4106-8158-AE3829FB36E6")]
	public interface QUAREVIAQuotes : ICQGQuotes { }

	/// <summary>
	/// The type of the CEL's AllStrategyDefinitions property.
	/// </summary>
	[ComImport, Guid("AEDD0358-778E-489C-912B-568235A22399")]
	public interface QUAREVIAStrategyDefinitions : ICQGStrategyDefinitions { }

	/// <summary>
	/// AllOrdersCanceled passes this as instrument_names.
	/// </summary>
	[ComImport, Guid("F01177E1-22AE-4D48-9787-C461EAEFBEAE")]
	public interface QUAREVIAStringCollection : ICQGStringCollection { }

	[ComImport, Guid("3D56C0DB-F6D1-456C-A50A-4E0522163805")]
	public interface QUAREVIAManualFill : ICQGManualFill { }

	[ComImport, Guid("993BD64B-A20A-4E96-BBE3-8A0E67210930")]
	public interface QUAREVIAModifiedProperty : ICQGModifiedProperty { }

	[ComImport, Guid("25B60DAD-43B5-4482-8A85-703D4FA3E39B")]
	public interface QUAREVIAParameterDefinition : ICQGParameterDefinition { }

	[ComImport, Guid("B723DF4D-A563-43AB-A610-16A04F6901AD")]
	public interface QUAREVIAConditionDefinition : ICQGConditionDefinition { }

	[ComImport, Guid("20228A84-0BB1-4243-A1C0-2AF622AB2605")]
	public interface QUAREVIAConstantVolumeBars : ICQGConstantVolumeBars { }

	[ComImport, Guid("3DEECDD9-910C-4BEA-AC75-F7E2EE3AD6D2")]
	public interface CQGQFormulaDefinition : ICQGQFormulaDefinition { }

	[ComImport, Guid("DBA8A58D-7B32-434F-8E05-A0EF8F59F7D9")]
	public interface QUAREVIAOrderModify : ICQGOrderModify { }

	/// <summary>
	/// AccountChanged passes this with the account and the change type.
	/// </summary>
	[ComImport, Guid("FEAE298C-97A1-4FEE-890F-7A85347DDC04")]
	public interface QUAREVIAPosition : ICQGPosition { }

	/// <summary>
	/// InstrumentChanged passes this as its third argument.
	/// </summary>
	[ComImport, Guid("89BCE7DD-4515-48A6-B040-7D3E6CAD5B89")]
	public interface QUAREVIAInstrumentProperties : ICQGInstrumentProperties { }

	/// <summary>
	/// StrategyDefinitionProgress passes this with an error object.
	/// </summary>
	[ComImport, Guid("D18427EE-EDD2-4D54-8146-7A68FFFB5A23")]
	public interface QUAREVIAStrategyDefinition : ICQGStrategyDefinition { }

	/// <summary>
	/// InstrumentSubscribed, InstrumentChanged and InstrumentDOMChanged each pass this type.
	/// </summary>
	[ComImport, Guid("739C3529-56FB-4F8A-8995-BCF1972AD510")]
	public interface QUAREVIAInstrument : ICQGInstrument { }

	[ComImport, Guid("52053F6C-AF86-4EA4-A042-109941679C6E")]
	public interface QUAREVIAInstruments : ICQGInstruments { }

	/// <summary>
	/// CreateOrderByInstrumentName takes the account of the new order as this type.
	/// </summary>
	[ComImport, Guid("38303833-2DD9-475A-8DDF-722129A10200")]
	public interface QUAREVIAAccount : ICQGAccount { }

	[ComImport, Guid("448B5C12-B97C-483E-A0B0-A75901316BA0")]
	public interface QUAREVIAAccounts : ICQGAccounts { }

	/// <summary>
	/// OrderChanged passes this as quarevia_fill.
	/// </summary>
	[ComImport, Guid("1A8A84EF-597E-4550-BBC0-774244FFABC2")]
	public interface QUAREVIAFill : ICQGFill { }

	/// <summary>
	/// The error type of OrderChanged, StrategyDefinitionProgress and
	/// AlgorithmicOrderRegistrationComplete; DataError passes its error as object instead.
	/// </summary>
	[ComImport, Guid("7B0AD061-6E06-4F09-ABD9-AB46073D9F25")]
	public interface QUAREVIAError : ICQGError { }

	/// <summary>
	/// AlgorithmicOrderPlaced passes this as main_params and the properties type below as
	/// custom_props.
	/// </summary>
	[ComImport, Guid("3DE378B1-3257-472D-A6F2-A89CC9B8FD73")]
	public interface QUAREVIAAlgorithmicOrderParameters : ICQGAlgorithmicOrderParameters { }

	[ComImport, Guid("BA1FCE1B-4139-4B3E-9EEC-7E614F9D1E09")]
	public interface QUAREVIAAlgorithmicOrderProperties : ICQGAlgorithmicOrderProperties { }

	[ComImport, Guid("3F2AF419-087D-4D8D-9F9F-831159021889")]
	public interface QUAREVIAAlgorithmicOrderProperty : ICQGAlgorithmicOrderProperty { }

	/// <summary>
	/// CreateAlgorithmicOrderDefinitions returns this type, and RegisterAlgorithmicOrder takes it
	/// back.
	/// </summary>
	[ComImport, Guid("3E7CBB53-99AB-465A-9122-94533E01A354")]
	public interface QUAREVIAAlgorithmicOrderDefinitions : ICQGAlgorithmicOrderDefinitions { }

	[ComImport, Guid("95F1E959-5021-40B9-ACA6-EA12527313C6")]
	public interface QUAREVIAAlgorithmicOrderDefinition : ICQGAlgorithmicOrderDefinition { }

	/// <summary>
	/// AllOrdersCanceled passes this as gw_account_ids, beside a side filter.
	/// </summary>
	[ComImport, Guid("6599987A-E8DD-4948-958E-01938DAAF04F")]
	public interface QUAREVIAIntegerCollection : ICQGIntegerCollection { }

	[ComImport, Guid("66E2F947-0447-437A-81BA-D5E4317C2C64")]
	public interface QUAREVIAOrderProperty : ICQGOrderProperty { }

	/// <summary>
	/// The type of the CEL's Environment property.
	/// </summary>
	[ComImport, Guid("A55896B6-068B-4813-BB94-3C1EC4F4ECA9")]
	public interface QUAREVIAEnvironment : ICQGEnvironment { }

	/// <summary>
	/// The type returned by the CEL's APIConfiguration property.
	/// </summary>
	[ComImport, Guid("6005E27B-17C7-4F8B-B510-E6BD6F46BBED")]
	public interface QUAREVIAAPIConfig : ICQGAPIConfig { }
}
