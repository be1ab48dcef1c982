namespace QUAREVIAAlgoSupplier
{
	using System.Runtime.InteropServices;

	/// <summary>
	/// An optional interface of the CEL object: callers reach it by casting the CEL and skip these
	/// calls when the cast fails.
	/// </summary>
	[ComImport, Guid("AECBD5A5-0906-400B-9759-6846D4F88B61"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface QUAREVIAAlgoSupplier
	{
		[DispId(1)]
		void SetIgnoreAPIExchange([In, MarshalAs(UnmanagedType.Interface)] QUAREVIA.QUAREVIAAPIConfig api_config, [In] int ignore_);
		/// <summary>
		/// Attaches the algorithm's descriptive name to an order before it is placed.
		/// </summary>
		[DispId(2)]
		void SetOrderAlgoDescription([In, MarshalAs(UnmanagedType.Interface)] QUAREVIA.QUAREVIAOrder quarevia_order, [In, MarshalAs(UnmanagedType.BStr)] string algo_description);
		/// <summary>
		/// Attaches the algorithm's MiFID ID to an order before it is placed.
		/// </summary>
		[DispId(3)]
		void SetOrderMiFIDAlgorithmID([In, MarshalAs(UnmanagedType.Interface)] QUAREVIA.QUAREVIAOrder quarevia_order, [In, MarshalAs(UnmanagedType.BStr)] string algorithm_id);
	}
}
