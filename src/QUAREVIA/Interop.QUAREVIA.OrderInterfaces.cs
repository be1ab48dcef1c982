/*
 * Declares .NET views of COM dual interfaces for orders, order collections, fills, positions,
 * parameter and formula definitions, quotes and bars, so managed code can call a COM server
 * through runtime callable wrappers. Each interface is ComImport with a fixed Guid, which the
 * runtime uses to query the COM object for that interface. Member declaration order fixes the
 * vtable slots used by early-bound calls, while the DispIds serve late-bound IDispatch callers.
 * Most collections expose a DISPID_NEWENUM enumerator plus get_ItemBy... or Select methods
 * returning further interface pointers. No state lives on the managed side, and a failing HRESULT
 * from any call surfaces as an exception because no member preserves its signature.
 */
namespace QUAREVIA {
    using System;
    using System.Reflection;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Collections;
    
    
    /// <summary>
    /// ICQGManualFills interface. Intellisense Guid = {0D916E96-72C7-41D1-852A-1396B6031AFF}
    /// </summary>
    [ComImport()]
    [Guid("0D916E96-72C7-41D1-852A-1396B6031AFF")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ICQGManualFills : IEnumerable {

        /// <summary>
        /// DispId -4 is DISPID_NEWENUM, the id COM uses for a collection's enumerator. The custom
        /// marshaler wraps the IEnumVARIANT the server returns in an IEnumerator, so foreach yields
        /// each element as object, to be cast by the caller. The new modifier hides
        /// IEnumerable.GetEnumerator so this marshaled version is the one bound. Moving it would
        /// change which vtable slot every later member calls.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(-4)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        new IEnumerator GetEnumerator();

        /// <summary>
        /// SpecialName with the get_ prefix makes this the getter of an indexed property named
        /// ItemByIndex, which callers call by this name.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(2)]
        [return: MarshalAs(UnmanagedType.Interface)]
        QUAREVIAManualFill get_ItemByIndex([In()] int index_);
    }
    
    /// <summary>
    /// ICQGManualFillsCollection interface. Intellisense Guid = {416B7334-2625-49BD-8825-52945119A384}
    /// </summary>
    [ComImport()]
    [Guid("416B7334-2625-49BD-8825-52945119A384")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ICQGManualFillsCollection : IEnumerable {

        /// <summary>
        /// Same DISPID_NEWENUM enumerator marshaling as ICQGManualFills; elements arrive as object.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(-4)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        new IEnumerator GetEnumerator();

        /// <summary>
        /// Returns a QUAREVIAManualFills, which makes this a collection of fill collections, one
        /// level above ICQGManualFills. DispIds are scoped to each interface, so reusing 2 here
        /// does not clash with the other get_ItemByIndex accessors.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(2)]
        [return: MarshalAs(UnmanagedType.Interface)]
        QUAREVIAManualFills get_ItemByIndex([In()] int index_);
    }
    
    /// <summary>
    /// ICQGModifiedProperties interface. Intellisense Guid = {17E30C78-4F87-4E3C-9653-9F44B07AAA69}
    /// </summary>
    [ComImport()]
    [Guid("17E30C78-4F87-4E3C-9653-9F44B07AAA69")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ICQGModifiedProperties : IEnumerable {

        /// <summary>
        /// Enumerates through the same DISPID_NEWENUM marshaling; each element comes back as
        /// object.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(-4)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        new IEnumerator GetEnumerator();

        /// <summary>
        /// Positional access to one QUAREVIAModifiedProperty, called by its method name like the
        /// other get_ItemByIndex accessors.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(2)]
        [return: MarshalAs(UnmanagedType.Interface)]
        QUAREVIAModifiedProperty get_ItemByIndex([In()] int index_);
    }
    
    /// <summary>
    /// ICQGOrder interface. Intellisense Guid = {22A4B3F8-AE16-44F0-9022-951FCB651615}
    /// </summary>
    [ComImport()]
    [Guid("22A4B3F8-AE16-44F0-9022-951FCB651615")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ICQGOrder {

        /// <summary>
        /// Vtable slots follow the declaration order here: Place, PrepareModify, Modify, Cancel,
        /// Activate, SendCareOrderAck and Reserved45, then the property getters, whatever their
        /// DispIds. Inserting or reordering members would send early-bound calls to the wrong
        /// server method.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(29)]
        void Place();
        
        /// <summary>
        /// Returns a QUAREVIAOrderModify, the same type Modify accepts, so this call's result can
        /// be handed to Modify.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(30)]
        [return: MarshalAs(UnmanagedType.Interface)]
        QUAREVIAOrderModify PrepareModify();

        /// <summary>
        /// The modify object crosses as an in-only interface pointer and nothing is returned, so
        /// the signature reports no outcome beyond an exception on a failing HRESULT.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(31)]
        void Modify([MarshalAs(UnmanagedType.Interface)] [In()] QUAREVIAOrderModify quarevia_order_modify);
        
        /// <summary>
        /// Takes no arguments and returns nothing; success is not visible in the signature, only
        /// failure as an exception.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(32)]
        void Cancel();

        /// <summary>
        /// DispIds jump from 33 here to 40 on the next member, but vtable slots stay consecutive
        /// because they come from declaration order, not from DispIds.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(33)]
        void Activate();

        /// <summary>
        /// No parameters; late-bound callers reach it by DispId 40, early-bound ones by its
        /// position just before Reserved45.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(40)]
        void SendCareOrderAck();
        
        /// <summary>
        /// Kept only to hold the slot of DispId 45 in place. Removing it shifts every later slot.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(45)]
        void Reserved45();

        /// <summary>
        /// The name given when the order was created. Child orders of an algorithmic order start
        /// with "CO" and the order type's UE name prefix.
        /// </summary>
        [DispId(46)]
        string UEName { [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        /// <summary>
        /// Read-only string returned as a BSTR; with only a getter, the value cannot be set through
        /// this interface.
        /// </summary>
        [DispId(47)]
        string GUID { [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        /// <summary>
        /// Total order size as a 32-bit int. FilledQuantity is the filled part, so the remaining
        /// amount is Quantity minus FilledQuantity, for example 10 - 4 = 6.
        /// </summary>
        [DispId(48)]
        int Quantity { [MethodImpl(MethodImplOptions.InternalCall)] get; }

        /// <summary>
        /// The enum is marshaled as its underlying integer, so a server value outside the declared
        /// members still reads as an unnamed eOrderStatus. It is the same type SelectByOrderStatus
        /// takes.
        /// </summary>
        [DispId(49)]
        eOrderStatus GWStatus { [MethodImpl(MethodImplOptions.InternalCall)] get; }

        /// <summary>
        /// Read-only eOrderEvent, marshaled as its underlying integer like GWStatus.
        /// </summary>
        [DispId(50)]
        eOrderEvent LastEvent { [MethodImpl(MethodImplOptions.InternalCall)] get; }

        /// <summary>
        /// Returns the order's QUAREVIAOrderProperties collection as an interface pointer;
        /// individual entries are looked up there by eOrderProperty.
        /// </summary>
        [DispId(51)]
        QUAREVIAOrderProperties Properties { [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// A user value kept on the order under a key, marshaled as a VARIANT. A key never set
        /// reads as null.
        /// </summary>
        [DispId(0)]
        object this[[In()] [MarshalAs(UnmanagedType.BStr)] string item_key] { [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: MarshalAs(UnmanagedType.Struct)] set; }

        /// <summary>
        /// The part of Quantity filled so far.
        /// </summary>
        [DispId(52)]
        int FilledQuantity { [MethodImpl(MethodImplOptions.InternalCall)] get; }
    }
    
    /// <summary>
    /// ICQGOrderChain interface. Intellisense Guid = {7A55585B-9D0A-4A53-9CB6-FB7CEE5398CE}
    /// </summary>
    [ComImport()]
    [Guid("7A55585B-9D0A-4A53-9CB6-FB7CEE5398CE")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ICQGOrderChain {

        /// <summary>
        /// The order is passed as an interface pointer. The chain takes a QUAREVIAOrder, so an object
        /// from CreateOrder fits here.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(2)]
        void AddOrder([MarshalAs(UnmanagedType.Interface)] [In()] QUAREVIAOrder quarevia_order);
    }
    
    /// <summary>
    /// ICQGOrderConstructor interface. Intellisense Guid = {A425114A-831F-4E92-83E7-7026B9456649}
    /// </summary>
    [ComImport()]
    [Guid("A425114A-831F-4E92-83E7-7026B9456649")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    [DefaultMember("Properties")]
    public interface ICQGOrderConstructor {

        /// <summary>
        /// Returns a QUAREVIAOrder, the type ICQGOrderChain.AddOrder accepts and ICQGOrders hands
        /// back by index or GUID.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1)]
        [return: MarshalAs(UnmanagedType.Interface)]
        QUAREVIAOrder CreateOrder();
    }
    
    /// <summary>
    /// ICQGOrderProperties interface. Intellisense Guid = {E6517C29-498D-4845-A4C4-5DD076250069}
    /// </summary>
    [ComImport()]
    [Guid("E6517C29-498D-4845-A4C4-5DD076250069")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ICQGOrderProperties : IEnumerable {

        /// <summary>
        /// Enumerates the order's properties; single entries are also reachable through the DispId
        /// 0 indexer, which late-bound callers get as the default member.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(-4)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        new IEnumerator GetEnumerator();

        /// <summary>
        /// The property of the given type; null when the order has no such property.
        /// </summary>
        [DispId(0)]
        QUAREVIAOrderProperty this[[In()] eOrderProperty property_type] { [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }
    
    /// <summary>
    /// ICQGOrderStatistics interface. Intellisense Guid = {8D1AE1AB-3AD1-45CF-9AA9-8BF73CEDA18A}
    /// </summary>
    [ComImport()]
    [Guid("8D1AE1AB-3AD1-45CF-9AA9-8BF73CEDA18A")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDispatchable)]
    public interface ICQGOrderStatistics {

        /// <summary>
        /// Unlike its neighbours, this interface is flagged dispatchable without FDual, and this
        /// member carries no DispId. The GUID key goes as a BSTR, and the result is a VARIANT
        /// unwrapped to object, so callers check its runtime type before casting.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        [return: MarshalAs(UnmanagedType.Struct)]
        object get_StatisticsOnSend([In()] [MarshalAs(UnmanagedType.BStr)] string i_GUID);
    }
    
    /// <summary>
    /// ICQGOrders interface. Intellisense Guid = {CE04FF2B-4819-4097-8C1B-D570B9EA7BDE}
    /// </summary>
    [ComImport()]
    [Guid("CE04FF2B-4819-4097-8C1B-D570B9EA7BDE")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ICQGOrders : IEnumerable {

        /// <summary>
        /// DISPID_NEWENUM enumerator over the orders, marshaled to IEnumerator as in the other
        /// collections.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(-4)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        new IEnumerator GetEnumerator();

        /// <summary>
        /// Each Select method returns a new QUAREVIAOrders. The calls can be chained to narrow the
        /// result step by step.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3)]
        [return: MarshalAs(UnmanagedType.Interface)]
        QUAREVIAOrders SelectByInstrumentName([In()] [MarshalAs(UnmanagedType.BStr)] string instrument_name);
        
        /// <summary>
        /// tag_value is optional: C# callers may omit it and the compiler passes the declared
        /// default string inside a VARIANT. Any value that marshals to a VARIANT can be given
        /// instead.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(4)]
        [return: MarshalAs(UnmanagedType.Interface)]
        QUAREVIAOrders SelectByTag([In()] [MarshalAs(UnmanagedType.BStr)] string tag_name, [MarshalAs(UnmanagedType.Struct)] [In()] [Optional()] [DefaultParameterValue("")] object tag_value);
        
        /// <summary>
        /// Filters by an eOrderType, passed as its underlying integer.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5)]
        [return: MarshalAs(UnmanagedType.Interface)]
        QUAREVIAOrders SelectByOrderType([In()] eOrderType order_type);
        
        /// <summary>
        /// Takes the same eOrderStatus type that ICQGOrder.GWStatus reports, so a status read from
        /// one order can serve directly as the filter.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(6)]
        [return: MarshalAs(UnmanagedType.Interface)]
        QUAREVIAOrders SelectByOrderStatus([In()] eOrderStatus order_status);
        
        /// <summary>
        /// Example chain: orders.SelectByInstrumentName(name).SelectBySide(side) narrows first by
        /// instrument, then by side, and each step yields its own QUAREVIAOrders.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(7)]
        [return: MarshalAs(UnmanagedType.Interface)]
        QUAREVIAOrders SelectBySide([In()] eOrderSide order_side);

        /// <summary>
        /// Acts on the collection as a whole and returns nothing; it sits between the filters and
        /// the ItemByGuid indexer in both DispId and vtable order.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(8)]
        void AddToLiveOrders();

        /// <summary>
        /// IndexerName gives the indexer's accessor the name get_ItemByGuid, so other languages and
        /// late-bound callers see ItemByGuid, while C# code writes orders[guid]. The key is sent as
        /// a BSTR.
        /// </summary>
        [IndexerName("ItemByGuid")]
        [DispId(9)]
        QUAREVIAOrder this[[In()] [MarshalAs(UnmanagedType.BStr)] string order_guid] { [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        
        /// <summary>
        /// Unlike SelectByTag's tag_value, property_value is required; as a VARIANT it accepts any
        /// marshalable type, and this declaration does not check it against the chosen
        /// eOrderProperty.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(10)]
        [return: MarshalAs(UnmanagedType.Interface)]
        QUAREVIAOrders SelectByProperty([In()] eOrderProperty property_type, [MarshalAs(UnmanagedType.Struct)] [In()] object property_value);
        
        /// <summary>
        /// Positional counterpart to ItemByGuid; declared last, so it takes the final vtable slot
        /// of this interface.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(11)]
        [return: MarshalAs(UnmanagedType.Interface)]
        QUAREVIAOrder get_ItemByIndex([In()] int index_);
    }
    
    /// <summary>
    /// ICQGOrdersQuery interface. Intellisense Guid = {01828F6E-4FD8-4156-80F3-8212B71EF585}
    /// </summary>
    [ComImport()]
    [Guid("01828F6E-4FD8-4156-80F3-8212B71EF585")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ICQGOrdersQuery {

        /// <summary>
        /// The only member, at DispId 9. It shares the name Cancel with ICQGOrder but belongs to a
        /// separate interface with its own Guid and dispatch table.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(9)]
        void Cancel();
    }
    
    /// <summary>
    /// ICQGParameterDefinitions interface. Intellisense Guid = {EE80A9C4-5AD4-40D5-B414-B9B343A97BF3}
    /// </summary>
    [ComImport()]
    [Guid("EE80A9C4-5AD4-40D5-B414-B9B343A97BF3")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ICQGParameterDefinitions : IEnumerable {

        /// <summary>
        /// Enumerates parameter definitions through the same DISPID_NEWENUM marshaling.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(-4)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        new IEnumerator GetEnumerator();
  
        /// <summary>
        /// Looks up a definition by name, sent as a BSTR, instead of by position.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(1)]
        [return: MarshalAs(UnmanagedType.Interface)]
        QUAREVIAParameterDefinition get_ItemByName([In()] [MarshalAs(UnmanagedType.BStr)] string parameter_name);
    }
    
    /// <summary>
    /// ICQGPointAndFigureBars interface. Intellisense Guid = {7F084615-EDC8-419B-8345-CFFE8A2D3F26}
    /// </summary>
    [ComImport()]
    [Guid("7F084615-EDC8-419B-8345-CFFE8A2D3F26")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ICQGPointAndFigureBars : IEnumerable {

        /// <summary>
        /// DISPID_NEWENUM enumerator over the bars; elements come back as object.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(-4)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        new IEnumerator GetEnumerator();

        /// <summary>
        /// get_Tag and set_Tag form one parameterized Tag property keyed by tag_name. Both carry
        /// DispId 6, and IDispatch tells them apart by the property-get versus property-put invoke
        /// flag, while C# sees two plain methods. The value is a VARIANT, so any marshalable type
        /// can be stored and read back as object.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(6)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object get_Tag([In()] [MarshalAs(UnmanagedType.BStr)] string tag_name);
        
        /// <summary>
        /// Setter half of Tag, declared after the getter so its vtable slot follows; pVal crosses
        /// in only, as a VARIANT.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(6)]
        void set_Tag([In()] [MarshalAs(UnmanagedType.BStr)] string tag_name, [MarshalAs(UnmanagedType.Struct)] [In()] object pVal);
    }
    
    /// <summary>
    /// ICQGPointAndFigureBarsCollection interface. Intellisense Guid = {07FE7B48-4539-40CF-A8A8-0630018A4CC2}
    /// </summary>
    [ComImport()]
    [Guid("07FE7B48-4539-40CF-A8A8-0630018A4CC2")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ICQGPointAndFigureBarsCollection : IEnumerable {

        /// <summary>
        /// Same enumerator marshaling as the single bars collection.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(-4)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        new IEnumerator GetEnumerator();

        /// <summary>
        /// Looks up one QUAREVIAPointAndFigureBars by a string id sent as a BSTR, not by position.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(1)]
        [return: MarshalAs(UnmanagedType.Interface)]
        QUAREVIAPointAndFigureBars get_ItemById([In()] [MarshalAs(UnmanagedType.BStr)] string id_);
    }
    
    /// <summary>
    /// ICQGPositions interface. Intellisense Guid = {F73B036C-5C76-4768-913A-D7EBABADBE8D}
    /// </summary>
    [ComImport()]
    [Guid("F73B036C-5C76-4768-913A-D7EBABADBE8D")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ICQGPositions : IEnumerable {

        /// <summary>
        /// Same enumerator marshaler as the other collections.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(-4)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        new IEnumerator GetEnumerator();

        /// <summary>
        /// Positional access to one QUAREVIAPosition; any range check on index_ happens in the
        /// server, not in this declaration.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(2)]
        [return: MarshalAs(UnmanagedType.Interface)]
        QUAREVIAPosition get_ItemByIndex([In()] int index_);
        
        /// <summary>
        /// The spelling "Fiter" is the bound name, and late-bound calls depend on it. Returns a new
        /// QUAREVIAPositions.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3)]
        [return: MarshalAs(UnmanagedType.Interface)]
        QUAREVIAPositions FiterByInstrumentName([In()] [MarshalAs(UnmanagedType.BStr)] string instrument_name);
    }
    
    /// <summary>
    /// ICQGQFormulaDefinitions interface. Intellisense Guid = {EF7337EB-BFE0-482B-AA22-D7B691E01564}
    /// </summary>
    [ComImport()]
    [Guid("EF7337EB-BFE0-482B-AA22-D7B691E01564")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ICQGQFormulaDefinitions : IEnumerable {

        /// <summary>
        /// Enumerates formula definitions through the same DISPID_NEWENUM marshaling.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(-4)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        new IEnumerator GetEnumerator();

        /// <summary>
        /// Looks up by name like ICQGParameterDefinitions, but the declared return type is
        /// CQGQFormulaDefinition.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(1)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CQGQFormulaDefinition get_ItemByName([In()] [MarshalAs(UnmanagedType.BStr)] string qformula_name);
    }
    
    /// <summary>
    /// ICQGQuote interface. Intellisense Guid = {A40716A6-5F5D-4BEC-96ED-F72D2F77FB46}
    /// </summary>
    [ComImport()]
    [Guid("A40716A6-5F5D-4BEC-96ED-F72D2F77FB46")]
    [DefaultMember("Price")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ICQGQuote {

        /// <summary>
        /// Placeholder that keeps the slot of DispId 9.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(9)]
        void Reserved9();

        /// <summary>
        /// DispId 0 makes Price the default member, matching DefaultMember("Price") on the
        /// interface, so a late-bound read of the quote object itself yields Price. Its vtable slot
        /// comes right after Reserved9.
        /// </summary>
        [DispId(0)]
        double Price { [MethodImpl(MethodImplOptions.InternalCall)] get; }

        /// <summary>
        /// False while the quote carries no price.
        /// </summary>
        [DispId(10)]
        bool IsValid { [MethodImpl(MethodImplOptions.InternalCall)] get; }
    }
    
    /// <summary>
    /// ICQGQuotes interface. Intellisense Guid = {7E1318D2-DA8E-4106-8158-AE3829FB36E6}
    /// </summary>
    [ComImport()]
    [Guid("7E1318D2-DA8E-4106-8158-AE3829FB36E6")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ICQGQuotes : IEnumerable {

        /// <summary>
        /// Only an enumerator is declared, so quotes are reached through foreach alone; no indexed
        /// accessor exists on this interface.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(-4)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        new IEnumerator GetEnumerator();
    }
    
    /// <summary>
    /// ICQGRangeBars interface. Intellisense Guid = {906D1142-96BF-438C-B961-D04633B6B8D0}
    /// </summary>
    [ComImport()]
    [Guid("906D1142-96BF-438C-B961-D04633B6B8D0")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ICQGRangeBars : IEnumerable {

        /// <summary>
        /// DISPID_NEWENUM enumerator over the range bars, marshaled as in the other collections.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(-4)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        new IEnumerator GetEnumerator();

        /// <summary>
        /// Same Tag pattern as ICQGPointAndFigureBars: get and put share DispId 6 and are told
        /// apart by invoke flags.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(6)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object get_Tag([In()] [MarshalAs(UnmanagedType.BStr)] string tag_name);
        
        /// <summary>
        /// Stores a VARIANT under tag_name; declared after get_Tag so the vtable order matches
        /// getter then setter.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(6)]
        void set_Tag([In()] [MarshalAs(UnmanagedType.BStr)] string tag_name, [MarshalAs(UnmanagedType.Struct)] [In()] object pVal);
    }
}
