namespace QUAREVIA
{
	/// <summary>
	/// Values below csConnectionNotLoggedOn are worse than it; csConnectionUp is the best. Callers
	/// print a status without its first 12 characters ("csConnection").
	/// </summary>
	public enum eConnectionStatus { csConnectionDown, csConnectionNotLoggedOn, csConnectionUp }

	/// <summary>Callers print a side without its first 3 characters ("osd").</summary>
	public enum eOrderSide { osdUndefined, osdBuy, osdSell }

	public enum eOrderSideFilter { osftAll, osftBuy, osftSell }

	/// <summary>Callers print a type without its first 2 characters ("ot").</summary>
	public enum eOrderType { otMarket, otLimit, otStop, otStopLimit }

	public enum eOrderStatus { osInOrderBook, osFilled, osCanceled, osRejectGW }

	public enum eOrderEvent { oeAckPlace, oeFill, oeAckCan, oeRejCan, oeRejMod, oeRejectGW, oeRejectFCM, oeExpired, oeRemoved }

	public enum eOrderProperty { opQuantity, opLimitPrice, opStopPrice, opSpeculationType, opOpenCloseInstruction }

	public enum eChangeType { ctAdded, ctChanged, ctRemoved }

	public enum eAccountChangeType { actAccountChanged, actPositionChanged }

	public enum eAccountSubscriptionLevel { aslNone, aslAccountUpdatesAndOrders }

	public enum eDataSubscriptionLevel { dsQuotes, dsQuotesAndDOM }

	public enum eReadyStatusCheck { rscOff, rscOn }

	public enum eStrategyRequestStatus { srsInProgress, srsSuccess, srsFailed }

	/// <summary>
	/// Same members in the same order as DaldaRel's AlgorithmicOrderPropertyType, which is cast
	/// to this enum.
	/// </summary>
	public enum eAlgorithmicOrderPropertyType { aoptInt, aoptUInt, aoptDouble, aoptString, aoptDateTime, aoptBoolean, aoptList }

	public enum eFillColumn { fcLastQty }

	public enum eTimeZone { }

	public enum eLogSeverity { }

	public enum eDOMUpdatesMode { }

	public enum eTimedBarsRequestOutputs { }
}
