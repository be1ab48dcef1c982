/*
 * Declares managed wrappers for COM classes that handle orders, positions and quotes. Each class
 * carries the class id of a COM object and implements that object's interfaces, and its extern
 * members have no managed body: the runtime forwards every call to the COM object. The order
 * objects tie the types together: a constructor class yields an order, and an order yields its
 * properties collection and modify objects. The collection classes hand out orders, positions,
 * fills and modified properties by position, by key or through foreach. Warning 1591 is switched
 * off here and restored at the end because few public members carry XML comments.
 */
#pragma warning disable 1591

namespace QUAREVIA
{
    using System;
    using System.Collections;
    using System.Diagnostics.CodeAnalysis;
    using System.Reflection;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Security.Permissions;

    /// <summary>
    /// ComImport with this Guid makes the runtime treat the class as a COM class id.
    /// ClassInterfaceType.None means no extra class interface is generated, so callers reach the
    /// object only through the interfaces listed.
    /// </summary>
    [ComImport()]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("1DE09D9A-2FB9-4B73-A2F4-6D61EB2A7FDD")]
    public class QUAREVIAManualFillsCollectionClass : ICQGManualFillsCollection, QUAREVIAManualFillsCollection, IEnumerable
    {
        /// <summary>
        /// DispId -4 is the standard enumerator id. The custom marshaler turns the IEnumVARIANT the
        /// COM object returns into an IEnumerator, which is what lets foreach walk the collection.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(-4)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        public virtual extern IEnumerator GetEnumerator();
        
        /// <summary>
        /// SpecialName marks this as the getter of the indexed property ItemByIndex, which callers
        /// call by this name.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(2)]
        [return: MarshalAs(UnmanagedType.Interface)]
        [SpecialName]
        public virtual extern QUAREVIAManualFills get_ItemByIndex([In] int index_);
    }
    
    /// <summary>
    /// Follows the same collection pattern as the fills collection, a COM enumerator plus an index
    /// getter, here over modified properties.
    /// </summary>
    [ComImport()]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("732978F6-82D6-4F7A-B740-2BB8DCD9AEB5")]
    public class QUAREVIAModifiedPropertiesClass : ICQGModifiedProperties, QUAREVIAModifiedProperties, IEnumerable
    {
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(-4)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        public virtual extern IEnumerator GetEnumerator();
        
        /// <summary>
        /// No bounds check happens on the managed side, so the valid index range and what an
        /// out-of-range index does are decided by the COM object.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(2)]
        [return: MarshalAs(UnmanagedType.Interface)]
        [SpecialName]
        public virtual extern QUAREVIAModifiedProperty get_ItemByIndex([In] int index_);
    }

    [ComImport()]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("DB733F5C-DE9E-40AE-92DD-DBA2889EE012")]
    public class QUAREVIAOrderChainClass : ICQGOrderChain, QUAREVIAOrderChain
    {
        /// <summary>
        /// The order is passed as a COM interface pointer.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(2)]
        public virtual extern void AddOrder([In, MarshalAs(UnmanagedType.Interface)] QUAREVIAOrder quarevia_order);
    }
    
    /// <summary>
    /// Wraps one order. The action methods return nothing, so a failure reaches the caller as a COM
    /// error that the runtime raises as an exception. The read-only properties give the order's
    /// current state.
    /// </summary>
    [ComImport()]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("4C81E045-6D77-47E5-9E84-C439BD81E8CD")]
    public class QUAREVIAOrderClass : ICQGOrder, QUAREVIAOrder
    {
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(29)]
        public virtual extern void Place();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(30)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern QUAREVIAOrderModify PrepareModify();
        
        /// <summary>
        /// The modify object passed here is the one obtained from PrepareModify on an order.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(31)]
        public virtual extern void Modify([In, MarshalAs(UnmanagedType.Interface)] QUAREVIAOrderModify quarevia_order_modify);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(32)]
        public virtual extern void Cancel();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(33)]
        public virtual extern void Activate();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(40)]
        public virtual extern void SendCareOrderAck();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(45)]
        public virtual extern void Reserved45();
        
        /// <summary>
        /// Strings come back as BSTRs and the marshaler turns them into managed strings, so the
        /// caller has nothing to free.
        /// </summary>
        [DispId(46)]
        public virtual extern string UEName { [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)] get; }
        
        [DispId(47)]
        public virtual extern string GUID { [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)] get; }
        
        [DispId(48)]
        public virtual extern int Quantity { [MethodImpl(MethodImplOptions.InternalCall)] get; }
        
        /// <summary>
        /// Status and last event cross COM as integers. A value outside the managed enum's named
        /// members still arrives, just without a name.
        /// </summary>
        [DispId(49)]
        public virtual extern eOrderStatus GWStatus { [MethodImpl(MethodImplOptions.InternalCall)] get; }
        
        [DispId(50)]
        public virtual extern eOrderEvent LastEvent { [MethodImpl(MethodImplOptions.InternalCall)] get; }
        
        /// <summary>
        /// Returns the order's property collection, which is indexed by eOrderProperty.
        /// </summary>
        [DispId(51)]
        public virtual extern QUAREVIAOrderProperties Properties { [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        
        /// <summary>
        /// DispId 0 makes this string-keyed indexer the order's default member for late-bound
        /// callers. Values travel as VARIANTs (UnmanagedType.Struct on object), so the getter
        /// yields a boxed value of whatever type the entry holds, and the setter accepts any value
        /// that can become a VARIANT.
        /// </summary>
        [DispId(0)]
        public virtual extern object this[[In, MarshalAs(UnmanagedType.BStr)] string item_key] { [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(52)]
        public virtual extern int FilledQuantity { [MethodImpl(MethodImplOptions.InternalCall)] get; }
    }
    
    [ComImport()]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("26FCFE37-BF61-4BF7-9C12-E19E6B037909")]
    [DefaultMember("Properties")]
    public class QUAREVIAOrderConstructorClass : ICQGOrderConstructor, QUAREVIAOrderConstructor
    {
        /// <summary>
        /// Returns a QUAREVIAOrder, the same wrapper type that the order collections hand out.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern QUAREVIAOrder CreateOrder();
    }

    /// <summary>
    /// Can be enumerated with foreach and is indexed by eOrderProperty rather than by position.
    /// </summary>
    [ComImport()]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("7652B95D-567E-4BB8-A0E3-7B2B217ECB2B")]
    public class QUAREVIAOrderPropertiesClass : ICQGOrderProperties, QUAREVIAOrderProperties, IEnumerable
    {
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(-4)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        public virtual extern IEnumerator GetEnumerator();
        
        /// <summary>
        /// DispId 0 makes this the default member. Each lookup is a separate COM call that returns
        /// an interface pointer.
        /// </summary>
        [DispId(0)]
        public virtual extern QUAREVIAOrderProperty this[[In] eOrderProperty property_type] { [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    /// <summary>
    /// FHidden marks the class as hidden in the type library, so object browsers do not list it. It
    /// stays callable from code.
    /// </summary>
    [ComImport()]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("1CA802C9-6983-4B67-A135-F85256C15593")]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    public class QUAREVIAOrderStatisticsClass : ICQGOrderStatistics, QUAREVIAOrderStatistics
    {
        /// <summary>
        /// SpecialName marks this as a property getter that takes a parameter, keyed by a GUID
        /// string. The result is a VARIANT, so the caller has to check which type comes back.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Struct)]
        [SpecialName]
        public virtual extern object get_StatisticsOnSend([In, MarshalAs(UnmanagedType.BStr)] string i_GUID);
    }

    /// <summary>
    /// Gives three ways into the orders: foreach, position (ItemByIndex) and GUID string
    /// (ItemByGuid). It also has Select filters, each returning another collection.
    /// </summary>
    [ComImport()]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("8A15558E-DC1C-429D-BC9C-8E0E45516A8C")]
    public class QUAREVIAOrdersClass : ICQGOrders, QUAREVIAOrders, IEnumerable
    {
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(-4)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        public virtual extern IEnumerator GetEnumerator();
        
        /// <summary>
        /// The Select methods each return a new QUAREVIAOrders collection, so filters can be chained one
        /// after another.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern QUAREVIAOrders SelectByInstrumentName([In, MarshalAs(UnmanagedType.BStr)] string instrument_name);
        
        /// <summary>
        /// tag_value is optional. When it is left out, the compiler supplies the
        /// DefaultParameterValue, which is sent as a VARIANT like any other value.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(4)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern QUAREVIAOrders SelectByTag([In, MarshalAs(UnmanagedType.BStr)] string tag_name, [Optional, In, MarshalAs(UnmanagedType.Struct), DefaultParameterValue("")] object tag_value);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern QUAREVIAOrders SelectByOrderType([In] eOrderType order_type);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(6)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern QUAREVIAOrders SelectByOrderStatus([In] eOrderStatus order_status);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(7)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern QUAREVIAOrders SelectBySide([In] eOrderSide order_side);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(8)]
        public virtual extern void AddToLiveOrders();
        
        /// <summary>
        /// IndexerName gives this indexer the metadata name ItemByGuid, next to ItemByIndex below.
        /// C# callers still write orders[guid].
        /// </summary>
        [IndexerName("ItemByGuid")]
        [DispId(9)]
        public virtual extern QUAREVIAOrder this[[In, MarshalAs(UnmanagedType.BStr)] string order_guid] { [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        
        /// <summary>
        /// This is the general form of the typed Select methods. The value crosses as a VARIANT, so
        /// any boxed value is accepted here, and checking it against the chosen property is left to
        /// the COM object.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(10)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern QUAREVIAOrders SelectByProperty([In] eOrderProperty property_type, [In, MarshalAs(UnmanagedType.Struct)] object property_value);
        
        /// <summary>
        /// Positional access uses DispId 11, separate from the GUID indexer at DispId 9. Both
        /// return the same wrapper type.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(11)]
        [return: MarshalAs(UnmanagedType.Interface)]
        [SpecialName]
        public virtual extern QUAREVIAOrder get_ItemByIndex([In] int index_);
    }

    [ComImport()]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("6BC352F1-3FD5-4E17-A5B6-5E60113BA52B")]
    public class QUAREVIAOrdersQueryClass : ICQGOrdersQuery, QUAREVIAOrdersQuery
    {
        /// <summary>
        /// This Cancel has DispId 9, unrelated to the order's Cancel at DispId 32. Late-bound calls
        /// resolve by the id on the object they are sent to.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(9)]
        public virtual extern void Cancel();
    }

    /// <summary>
    /// Can be enumerated, indexed by position, and filtered by instrument name into a new positions
    /// collection.
    /// </summary>
    [ComImport()]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("00713C33-68D2-4260-B609-40BC197DF1B7")]
    public class QUAREVIAPositionsClass : ICQGPositions, QUAREVIAPositions, IEnumerable
    {
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(-4)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        public virtual extern IEnumerator GetEnumerator();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(2)]
        [return: MarshalAs(UnmanagedType.Interface)]
        [SpecialName]
        public virtual extern QUAREVIAPosition get_ItemByIndex([In] int index_);
        
        /// <summary>
        /// FiterByInstrumentName is the member name exactly as callers must spell it. It returns
        /// another QUAREVIAPositions collection rather than changing this one.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern QUAREVIAPositions FiterByInstrumentName([In, MarshalAs(UnmanagedType.BStr)] string instrument_name);
    }

    /// <summary>
    /// DefaultMember Price, together with DispId 0 on Price, makes the price the value a late-bound
    /// caller gets from the quote object itself.
    /// </summary>
    [ComImport()]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("74C802FF-2BDF-4D15-B5EE-4E14C52C64BA")]
    [DefaultMember("Price")]
    public class QUAREVIAQuoteClass : ICQGQuote, QUAREVIAQuote
    {
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(9)]
        public virtual extern void Reserved9();
        
        [DispId(0)]
        public virtual extern double Price { [MethodImpl(MethodImplOptions.InternalCall)] get; }
        
        /// <summary>
        /// Price returns a plain double with no null case. IsValid is the separate flag the quote
        /// offers about its validity.
        /// </summary>
        [DispId(10)]
        public virtual extern bool IsValid { [MethodImpl(MethodImplOptions.InternalCall)] get; }
    }
}

#pragma warning restore 1591
