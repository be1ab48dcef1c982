/*
 * Declares managed views of COM dual interfaces for series data: collections of bars, ticks,
 * sessions, strategy definitions and strings, plus a session-time test, a flow bar and a
 * timed-bars request. Each interface is marked ComImport, so the runtime forwards every call to
 * the native object behind it, and InternalCall marks members that have no managed body. The
 * collections share one pattern: a DispId(-4) GetEnumerator, whose native IEnumVARIANT is wrapped
 * by EnumeratorToEnumVariantMarshaler so foreach works, and in most cases a get_ItemById lookup by
 * string. Several series interfaces also expose a string-keyed Tag value through a get_Tag and
 * set_Tag pair.
 */
namespace QUAREVIA
{
	using System.Runtime.CompilerServices;
	using System.Runtime.InteropServices;

	/// <summary>
	/// The Guid is the interface identifier the runtime passes to QueryInterface when a native
	/// object is cast to this type, so it must match the native definition exactly. FDual and
	/// FDispatchable make the interface callable both through its vtable and through IDispatch.
	/// Members are bound by their position in declaration order, so reordering or inserting members
	/// changes which native slot each call reaches.
	/// </summary>
	[ComImport, Guid("FB318042-76EC-418E-A2F1-A9047B205BC1"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface ICQGRangeBarsCollection : System.Collections.IEnumerable
	{
		/// <summary>
		/// DispId(-4) is the standard id of the new-enum member. The custom marshaler turns the
		/// returned IEnumVARIANT into an IEnumerator, and new hides IEnumerable.GetEnumerator so
		/// that enumeration goes through this marshaled member.
		/// </summary>
		[DispId(-4), MethodImpl(MethodImplOptions.InternalCall)][return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
		new System.Collections.IEnumerator GetEnumerator();
		/// <summary>
		/// Written as a get_ method with SpecialName because C# cannot declare a named property
		/// that takes an argument. The id string is sent as a BSTR, and the result comes back as an
		/// interface pointer wrapped in the item type.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(2)][return: MarshalAs(UnmanagedType.Interface)]
		QUAREVIARangeBars get_ItemById([In, MarshalAs(UnmanagedType.BStr)] string id_);
	}

	/// <summary>
	/// This is one renko series rather than a collection of them. It is enumerable and carries a
	/// string-keyed Tag slot.
	/// </summary>
	[ComImport, Guid("469918DE-F830-4B84-A2A2-037DB34E327E"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface ICQGRenkoBars : System.Collections.IEnumerable
	{
		[DispId(-4), MethodImpl(MethodImplOptions.InternalCall)][return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
		new System.Collections.IEnumerator GetEnumerator();
		/// <summary>
		/// The getter and setter share DispId 6 because they are the two accessors of one
		/// parameterized property; IDispatch tells them apart by invoke kind, not by id. The value
		/// travels as a VARIANT, so a caller must cast what it reads.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(6)][return: MarshalAs(UnmanagedType.Struct)]
		object get_Tag([In, MarshalAs(UnmanagedType.BStr)] string tag_name);
		/// <summary>
		/// tag_name is the same key that get_Tag takes. pVal is marshaled as a VARIANT, so it must
		/// be of a type that maps to one.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(6)]
		void set_Tag([In, MarshalAs(UnmanagedType.BStr)] string tag_name, [In, MarshalAs(UnmanagedType.Struct)] object pVal);
	}

	/// <summary>
	/// This is the renko counterpart of the range bars collection, with the same enumerator and
	/// lookup by id.
	/// </summary>
	[ComImport, Guid("E0BEE23E-CB5F-411F-B7E0-8FA52AEAB509"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface ICQGRenkoBarsCollection : System.Collections.IEnumerable
	{
		[DispId(-4), MethodImpl(MethodImplOptions.InternalCall)][return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
		new System.Collections.IEnumerator GetEnumerator();
		[DispId(2), MethodImpl(MethodImplOptions.InternalCall), SpecialName][return: MarshalAs(UnmanagedType.Interface)]
		QUAREVIARenkoBars get_ItemById([In, MarshalAs(UnmanagedType.BStr)] string id_);
	}

	/// <summary>
	/// This interface is not enumerable; it declares only the session-time test.
	/// </summary>
	[ComImport, TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable), Guid("A8C92DE2-8DC4-4859-800A-AD5B2B6D1BAC")]
	public interface ICQGSession
	{
		/// <summary>
		/// use_session_valid_times is optional with a default of false, so a call that omits it
		/// passes false. date_time is marshaled as a COM DATE.
		/// </summary>
		[DispId(10), MethodImpl(MethodImplOptions.InternalCall)]
		bool IsTimeInSession([In] System.DateTime date_time, [In, Optional, DefaultParameterValue(false)] bool use_session_valid_times);
	}

	/// <summary>
	/// This is an enumerable set of sessions that also offers the session-time test for the set as
	/// a whole.
	/// </summary>
	[ComImport, TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable), Guid("EF21E9B9-E8FF-4940-86D9-E68B26325E35")]
	public interface ICQGSessions : System.Collections.IEnumerable
	{
		[DispId(-4), MethodImpl(MethodImplOptions.InternalCall)][return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
		new System.Collections.IEnumerator GetEnumerator();
		/// <summary>
		/// The signature matches the single-session test, but the dispatch id is 4 rather than 10.
		/// That difference matters only to late-bound callers, because vtable calls ignore dispatch
		/// ids.
		/// </summary>
		[DispId(4), MethodImpl(MethodImplOptions.InternalCall)]
		bool IsTimeInSession([In] System.DateTime date_time, [In, Optional, DefaultParameterValue(false)] bool use_session_valid_times);
	}

	[ComImport, Guid("E6CC5C7A-85CE-41C1-8AFB-03B286E8E659"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface ICQGSessionsCollection : System.Collections.IEnumerable
	{
		/// <summary>
		/// Enumeration is the only member, so items are reached with foreach rather than by id.
		/// </summary>
		[DispId(-4), MethodImpl(MethodImplOptions.InternalCall)][return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
		new System.Collections.IEnumerator GetEnumerator();
	}

	/// <summary>
	/// Strategy definitions can be reached three ways: by position through get_ItemByIndex, by
	/// string id through the default indexer, or by enumeration.
	/// </summary>
	[ComImport, TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable), Guid("AEDD0358-778E-489C-912B-568235A22399")]
	public interface ICQGStrategyDefinitions : System.Collections.IEnumerable
	{
		[MethodImpl(MethodImplOptions.InternalCall), DispId(-4)][return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
		new System.Collections.IEnumerator GetEnumerator();
		/// <summary>
		/// The int index is passed by value. This is the positional counterpart of the string
		/// indexer below, which holds DispId(0) and so is the default member for late-bound
		/// callers.
		/// </summary>
		[DispId(2), SpecialName, MethodImpl(MethodImplOptions.InternalCall)][return: MarshalAs(UnmanagedType.Interface)]
		QUAREVIAStrategyDefinition get_ItemByIndex([In] int index_);
		/// <summary>
		/// Lookup by the definition's Id.
		/// </summary>
		[DispId(0)]
		QUAREVIAStrategyDefinition this[[In, MarshalAs(UnmanagedType.BStr)] string id_] { [MethodImpl(MethodImplOptions.InternalCall)][return: MarshalAs(UnmanagedType.Interface)] get; }
	}

	/// <summary>
	/// This is a read-only string collection that offers only enumeration and a count.
	/// </summary>
	[ComImport, TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable), Guid("F01177E1-22AE-4D48-9787-C461EAEFBEAE")]
	public interface ICQGStringCollection : System.Collections.IEnumerable
	{
		[MethodImpl(MethodImplOptions.InternalCall), DispId(-4)][return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
		new System.Collections.IEnumerator GetEnumerator();
		/// <summary>
		/// Count is get-only, so the size cannot be changed through this interface.
		/// </summary>
		[DispId(1)]
		int Count { [MethodImpl(MethodImplOptions.InternalCall)] get; }
	}

	[ComImport, TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable), Guid("3E0AC594-6C1A-470A-A019-B3389D04E9B6")]
	public interface ICQGSubMinuteBars : System.Collections.IEnumerable
	{
		[DispId(-4), MethodImpl(MethodImplOptions.InternalCall)][return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
		new System.Collections.IEnumerator GetEnumerator();
		/// <summary>
		/// This is the same Tag accessor pair, with the same VARIANT contract, as on the other
		/// series.
		/// </summary>
		[DispId(6), SpecialName, MethodImpl(MethodImplOptions.InternalCall)][return: MarshalAs(UnmanagedType.Struct)]
		object get_Tag([In, MarshalAs(UnmanagedType.BStr)] string tag_name);
		[DispId(6), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
		void set_Tag([In, MarshalAs(UnmanagedType.BStr)] string tag_name, [In, MarshalAs(UnmanagedType.Struct)] object pVal);
	}

	/// <summary>
	/// This is the sub-minute counterpart of the bar collections, with lookup by string id.
	/// </summary>
	[ComImport, TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable), Guid("D724D072-9EA8-4F5E-9D73-71C7FFF094B1")]
	public interface ICQGSubMinuteBarsCollection : System.Collections.IEnumerable
	{
		[DispId(-4), MethodImpl(MethodImplOptions.InternalCall)][return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
		new System.Collections.IEnumerator GetEnumerator();
		[MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(2)][return: MarshalAs(UnmanagedType.Interface)]
		QUAREVIASubMinuteBars get_ItemById([In, MarshalAs(UnmanagedType.BStr)] string id_);
	}

	/// <summary>
	/// Reads depth-of-market volumes for one bar through indexed getters: an int ask volume, and
	/// fractional double volumes for the bid and ask sides.
	/// </summary>
	[ComImport, Guid("BBD4681F-D945-43C4-9E01-9709C8F11481"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface ICQGTFlowBar
	{
		/// <summary>
		/// index_ picks which entry is read. It is sent by value as a 32-bit int.
		/// </summary>
		[DispId(16), SpecialName, MethodImpl(MethodImplOptions.InternalCall)]
		int get_DomAskVolume([In] int index_);
		/// <summary>
		/// The fractional getters return double, so volumes that are not whole numbers keep their
		/// fraction; the int getter cannot carry one.
		/// </summary>
		[DispId(21), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
		double get_DomBidVolumeFractional([In] int index_);
		[MethodImpl(MethodImplOptions.InternalCall), DispId(22), SpecialName]
		double get_DomAskVolumeFractional([In] int index_);
	}

	/// <summary>
	/// This is a flow-bar series with the usual enumerator and Tag pair.
	/// </summary>
	[ComImport, Guid("9163DF55-96EA-4810-8645-9B4ECD1F00D3"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface ICQGTFlowBars : System.Collections.IEnumerable
	{
		[MethodImpl(MethodImplOptions.InternalCall), DispId(-4)][return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
		new System.Collections.IEnumerator GetEnumerator();
		[MethodImpl(MethodImplOptions.InternalCall), DispId(6), SpecialName][return: MarshalAs(UnmanagedType.Struct)]
		object get_Tag([In, MarshalAs(UnmanagedType.BStr)] string tag_name);
		[SpecialName, DispId(6), MethodImpl(MethodImplOptions.InternalCall)]
		void set_Tag([In, MarshalAs(UnmanagedType.BStr)] string tag_name, [In, MarshalAs(UnmanagedType.Struct)] object pVal);
	}

	[ComImport, Guid("5170E441-609F-4137-8411-7265E34B0D81"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface ICQGTFlowBarsCollection : System.Collections.IEnumerable
	{
		[DispId(-4), MethodImpl(MethodImplOptions.InternalCall)][return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
		new System.Collections.IEnumerator GetEnumerator();
		/// <summary>
		/// The return type is a class rather than an interface, but the value is still marshaled as
		/// an interface pointer. Unlike the other collections, the lookup here uses DispId 1.
		/// </summary>
		[SpecialName, DispId(1), MethodImpl(MethodImplOptions.InternalCall)][return: MarshalAs(UnmanagedType.Interface)]
		CQGTFlowBars get_ItemById([In, MarshalAs(UnmanagedType.BStr)] string id_);
	}

	/// <summary>
	/// This is the tick series. Beyond enumeration and tags, it maps dates to positions in the
	/// series.
	/// </summary>
	[ComImport, Guid("122AB939-92E9-4C18-B765-B9A6F87E505D"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface ICQGTicks : System.Collections.IEnumerable
	{
		[MethodImpl(MethodImplOptions.InternalCall), DispId(-4)][return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
		new System.Collections.IEnumerator GetEnumerator();
		/// <summary>
		/// In this interface the Tag pair uses DispId 7 rather than 6.
		/// </summary>
		[DispId(7), SpecialName, MethodImpl(MethodImplOptions.InternalCall)][return: MarshalAs(UnmanagedType.Struct)]
		object get_Tag([In, MarshalAs(UnmanagedType.BStr)] string tag_name);
		[SpecialName, DispId(7), MethodImpl(MethodImplOptions.InternalCall)]
		void set_Tag([In, MarshalAs(UnmanagedType.BStr)] string tag_name, [In, MarshalAs(UnmanagedType.Struct)] object pVal);
		/// <summary>
		/// Maps one DateTime, sent as a COM DATE, to an int index within the tick series.
		/// </summary>
		[DispId(10), MethodImpl(MethodImplOptions.InternalCall)]
		int IndexForDate([In] System.DateTime date_);
		/// <summary>
		/// Returns two indices through out parameters, one for each date. A single native call
		/// yields both ends of a range, where two IndexForDate calls would otherwise be needed.
		/// </summary>
		[DispId(11), MethodImpl(MethodImplOptions.InternalCall)]
		void IndicesForDates([In] System.DateTime date_1, [In] System.DateTime date_2, out int start_index, out int end_index);
	}

	[ComImport, Guid("7EEF0951-36AB-48A4-B592-5240DD86DC3E"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface ICQGTicksCollection : System.Collections.IEnumerable
	{
		[DispId(-4), MethodImpl(MethodImplOptions.InternalCall)][return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
		new System.Collections.IEnumerator GetEnumerator();
		[SpecialName, DispId(1), MethodImpl(MethodImplOptions.InternalCall)][return: MarshalAs(UnmanagedType.Interface)]
		QUAREVIATicks get_ItemById([In, MarshalAs(UnmanagedType.BStr)] string id_);
	}

	/// <summary>
	/// This is the timed bar series, with enumeration, tags and a single date-to-index lookup.
	/// </summary>
	[ComImport, Guid("E422A619-639B-4A2E-BF3B-E6D773E3310F"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface ICQGTimedBars : System.Collections.IEnumerable
	{
		[MethodImpl(MethodImplOptions.InternalCall), DispId(-4)][return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
		new System.Collections.IEnumerator GetEnumerator();
		[SpecialName, DispId(6), MethodImpl(MethodImplOptions.InternalCall)][return: MarshalAs(UnmanagedType.Struct)]
		object get_Tag([In, MarshalAs(UnmanagedType.BStr)] string tag_name);
		[MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(6)]
		void set_Tag([In, MarshalAs(UnmanagedType.BStr)] string tag_name, [In, MarshalAs(UnmanagedType.Struct)] object pVal);
		/// <summary>
		/// This is the same date lookup as on ticks, but under DispId 9.
		/// </summary>
		[DispId(9), MethodImpl(MethodImplOptions.InternalCall)]
		int IndexForDate([In] System.DateTime date_);
	}

	/// <summary>
	/// This is a collection of timed bar series, looked up by string id.
	/// </summary>
	[ComImport, Guid("A4DC26D5-5F01-4642-AB4B-C1CA7B5BEF9D"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface ICQGTimedBarsCollection : System.Collections.IEnumerable
	{
		[MethodImpl(MethodImplOptions.InternalCall), DispId(-4)][return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
		new System.Collections.IEnumerator GetEnumerator();
		[DispId(1), SpecialName, MethodImpl(MethodImplOptions.InternalCall)][return: MarshalAs(UnmanagedType.Interface)]
		QUAREVIATimedBars get_ItemById([In, MarshalAs(UnmanagedType.BStr)] string id_);
	}

	/// <summary>
	/// Controls which eTimedBarsRequestOutputs values a timed-bars request includes.
	/// </summary>
	[ComImport, TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable), Guid("49E2B82C-DA28-4A43-9F7A-FAEE5008F8D3")]
	public interface ICQGTimedBarsRequest
	{
		/// <summary>
		/// The bool states whether the given output is to be included, so the same call can turn an
		/// output on or off.
		/// </summary>
		[DispId(14), MethodImpl(MethodImplOptions.InternalCall)]
		void IncludeOutput([In] eTimedBarsRequestOutputs timed_bar_output, [In] bool include_output);
		/// <summary>
		/// Takes no arguments. Calling it before IncludeOutput lets a caller build the selection
		/// from nothing instead of from earlier settings.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall), DispId(15)]
		void ExcludeAllOutputs();
		/// <summary>
		/// Reads back the inclusion setting for one output.
		/// </summary>
		[DispId(16), MethodImpl(MethodImplOptions.InternalCall)]
		bool IsOutputIncluded([In] eTimedBarsRequestOutputs timed_bar_output);
	}
}
