namespace QUAREVIA
{
    using System;
    using System.Collections;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.CustomMarshalers;
    
    
    /// <summary>
    /// Sequential layout with Pack=8 must match the native structure field for field. Reordering,
    /// adding or retyping a field shifts every later offset and corrupts the values the server
    /// reads. MetaDataEnabled is a short, two bytes, so the padding after it depends on this
    /// packing.
    /// </summary>
    [StructLayout(LayoutKind.Sequential, Pack=8)]
    public struct CQGCELConfiguration {
        
        /// <summary>
        /// The next three fields are limits that control log rotation: count, duration and size.
        /// </summary>
        public eTimeZone TimeZoneCode;
        
        public int MaxLogFileCount;
        
        /// <summary>
        /// A DateTime field in a sequential struct is marshaled as an OLE Automation DATE (a
        /// double), so this duration travels as a date value, not as a TimeSpan.
        /// </summary>
        public DateTime MaxLogFileDuration;
        
        public int MaxLogFileSize;
        
        public eLogSeverity LogSeverity;
        
        public eReadyStatusCheck ReadyStatusCheck;
        
        public eDataSubscriptionLevel DefaultInstrumentSubscriptionLevel;
        
        /// <summary>
        /// Kept as a 16-bit short and not a bool, because a bool would marshal as a four-byte value
        /// and break the layout.
        /// </summary>
        public short MetaDataEnabled;
        
        public int DOMUpdatesPeriod;
        
        /// <summary>
        /// DOMUpdatesPeriod and DOMUpdatesMode are set together, since both describe how order book
        /// updates are delivered.
        /// </summary>
        public eDOMUpdatesMode DOMUpdatesMode;
    }
    
    /// <summary>
    /// The class contains a collection of changed trade entries
    /// </summary>
    [ComImport()]
    [Guid("34B78524-2C42-470F-89A0-B99F00A8C105")]
    [ClassInterface(ClassInterfaceType.None)]
    public class QUAREVIAChangedTradeEntriesClass : ICQGChangedTradeEntries, QUAREVIAChangedTradeEntries, IEnumerable {
        
        /// <summary>
        /// IEnumerable support comes from DISPID -4 (DISPID_NEWENUM). The custom marshaler adapts
        /// the returned IEnumVARIANT to IEnumerator. Each class below repeats this declaration, and
        /// all of them must keep the same DispId and marshaler.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalTypeRef=typeof(EnumeratorToEnumVariantMarshaler))]
        [DispId(-4)]
        public virtual extern IEnumerator GetEnumerator();
    }
    
    /// <summary>
    /// One of QUAREVIAPortfolio.Commodities, QUAREVIAPortfolioCurrency.Commodities and etc objects. It contains a list of commodities
    /// 
    /// The class can be considered as a read-only collection of QUAREVIACommodity objects
    /// </summary>
    [ComImport()]
    [Guid("82162321-B5C5-4432-B65B-0AE9F9FDF53F")]
    [ClassInterface(ClassInterfaceType.None)]
    public class QUAREVIACommoditiesClass : ICQGCommodities, QUAREVIACommodities, IEnumerable {
        
        /// <summary>
        /// Same enumerator declaration. The collection is read-only, so this is the only way
        /// exposed here to walk its items.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalTypeRef=typeof(EnumeratorToEnumVariantMarshaler))]
        [DispId(-4)]
        public virtual extern IEnumerator GetEnumerator();
    }
    
    /// <summary>
    /// One of the QUAREVIACommodity.Instruments, QUAREVIAPortfolio.CommodityInstruments, QUAREVIAPortfolioSet.Instruments, QUAREVIAOrder.Instrument and etc (QUAREVIACell.ChartInstruments only for BarCharting) objects.
    /// 
    /// The QUAREVIACommodityInstruments class contains a list of instruments
    /// 
    /// The class can be considered as a read-only collection of QUAREVIACommodityInstrument objects
    /// </summary>
    [ComImport()]
    [Guid("BA083B61-DC53-4865-9897-107A029679EE")]
    [ClassInterface(ClassInterfaceType.None)]
    public class QUAREVIACommodityInstrumentsClass : ICQGCommodityInstruments, QUAREVIACommodityInstruments, IEnumerable {
        
        /// <summary>
        /// Same enumerator declaration as the other collection wrappers.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalTypeRef=typeof(EnumeratorToEnumVariantMarshaler))]
        [DispId(-4)]
        public virtual extern IEnumerator GetEnumerator();
    }
    
    /// <summary>
    /// The class represents a starter condition of a custom study
    /// </summary>
    [ComImport()]
    [Guid("286A416A-C19C-493D-9BB3-54E8447325D8")]
    [ClassInterface(ClassInterfaceType.None)]
    public class QUAREVIAConditionClass : ICQGCondition, QUAREVIACondition, IEnumerable {
        
        /// <summary>
        /// DISPID -4 is DISPID_NEWENUM. Marshaling through EnumeratorToEnumVariantMarshaler turns
        /// the server's IEnumVARIANT into an IEnumerator, which lets foreach iterate a condition.
        /// Changing the DispId or the marshaler breaks enumeration.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalTypeRef=typeof(EnumeratorToEnumVariantMarshaler))]
        [DispId(-4)]
        public virtual extern IEnumerator GetEnumerator();
        
        /// <summary>
        ///         Provide functionality to set several tags for the object.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        [return: MarshalAs(UnmanagedType.Struct)]
        [DispId(6)]
        public virtual extern object get_Tag([In] [MarshalAs(UnmanagedType.BStr)] string tag_name);
        
        /// <summary>
        ///         Provide functionality to set several tags for the object.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(6)]
        public virtual extern void set_Tag([In] [MarshalAs(UnmanagedType.BStr)] string tag_name, [In] [MarshalAs(UnmanagedType.Struct)] object pVal);
        
        /// <summary>
        ///         Returns bar index for specific date.
        ///
        /// Parameters:
        ///         [in] DATE date - the requested date.
        /// Returns:
        ///         int - Calculated index, -1 if the date is not found, or date is 0.
        ///
        /// </summary>
        [DispId(10)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int IndexForDate([In] DateTime date_);
    }
    
    /// <summary>
    /// The class represents the metadata of custom study conditions, each instance of which contains the name of the condition and a list of its parameters
    /// </summary>
    [ComImport()]
    [Guid("66153306-0387-4F93-AEAB-A648E12F9A88")]
    [ClassInterface(ClassInterfaceType.None)]
    public class QUAREVIAConditionDefinitionsClass : ICQGConditionDefinitions, QUAREVIAConditionDefinitions, IEnumerable {
        
        /// <summary>
        /// Same enumerator declaration. Under Automation, items may be only partly initialized
        /// until the Indicators collection has finished initializing.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalTypeRef=typeof(EnumeratorToEnumVariantMarshaler))]
        [DispId(-4)]
        public virtual extern IEnumerator GetEnumerator();
        
        /// <summary>
        ///         Gets the definition of a custom study starter condition by the starter condition name, e.g. &quot;On Bar-close&quot;
        ///
        /// Parameters:
        ///         [in] BSTR condition_name: Specifies the name of a custom study starter condition, e.g. &quot;On Bar-close&quot;
        /// Returns:
        ///         A starter condition definition object, if the specified condition exists; Otherwise, NULL
        ///
        /// Remarks:
        ///         When used from Automation, the definition may only be fully initialized after the Indicators collections is initialized
        /// i.e. when either:
        /// 1)     graphic interface is visible or
        /// 2)     any of the Indicators collection items is waited through Initialized event
        ///
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        [return: MarshalAs(UnmanagedType.Interface)]
        [DispId(1)]
        public virtual extern QUAREVIAConditionDefinition get_ItemByName([In] [MarshalAs(UnmanagedType.BStr)] string condition_name);
    }
    
    /// <summary>
    /// The class is a collection of starter condition object
    /// </summary>
    [ComImport()]
    [Guid("78012A33-4B7B-4CDA-B578-733BB0DC3CD4")]
    [ClassInterface(ClassInterfaceType.None)]
    public class QUAREVIAConditionsClass : ICQGConditions, QUAREVIAConditions, IEnumerable {
        
        /// <summary>
        /// Same enumerator declaration. Under Automation, the items exist only after the Conditions
        /// collection has initialized.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalTypeRef=typeof(EnumeratorToEnumVariantMarshaler))]
        [DispId(-4)]
        public virtual extern IEnumerator GetEnumerator();
        
        /// <summary>
        ///         Gets a starter condition instance by the id of the starter condition
        ///
        /// Parameters:
        ///         [in] BSTR id_: Specifies the starter condition id. The starter conditions ids are defined by QUAREVIA and hard-coded
        /// Returns:
        /// A found starter condition instance if there is a found item and NULL otherwise
        ///
        /// Remarks:
        ///         When used from Automation, the object is only available after the Conditions collections is initialized
        /// i.e. when either:
        /// 1)     graphic interface is visible or
        /// 2)     the Conditions collection item is waited through Initialized event
        ///
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        [return: MarshalAs(UnmanagedType.Interface)]
        [DispId(1)]
        public virtual extern QUAREVIACondition get_ItemById([In] [MarshalAs(UnmanagedType.BStr)] string id_);
    }
    
    /// <summary>
    /// A collection of ConstantVolumeBars objects
    /// </summary>
    [ComImport()]
    [Guid("23A1310C-62D8-4216-A4A6-CB4D2399D27A")]
    [ClassInterface(ClassInterfaceType.None)]
    public class QUAREVIAConstantVolumeBarsCollectionClass : ICQGConstantVolumeBarsCollection, QUAREVIAConstantVolumeBarsCollection, IEnumerable {
        
        /// <summary>
        /// Same enumerator declaration. It walks only the objects held in this collection.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalTypeRef=typeof(EnumeratorToEnumVariantMarshaler))]
        [DispId(-4)]
        public virtual extern IEnumerator GetEnumerator();
        
        /// <summary>
        /// Gets the locally saved ConstantVolumeBars object by its id.
        /// </summary>
        /// <param name="id_">Can be QUAREVIASymbol.BstrSymbol</param>
        /// <returns> A found ConstantVolumeBars object</returns>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        [return: MarshalAs(UnmanagedType.Interface)]
        [DispId(1)]
        public virtual extern QUAREVIAConstantVolumeBars get_ItemById([In] [MarshalAs(UnmanagedType.BStr)] string id_);
    }
    
    /// <summary>
    /// A collection of QUAREVIACurveHeader objects that constitute a Data Series(curve plot in a chart). Used in Style Settings of plots
    /// </summary>
    [ComImport()]
    [Guid("582C7CDD-82C5-410B-8A60-C6863D486787")]
    [ClassInterface(ClassInterfaceType.None)]
    public class QUAREVIACurveHeadersClass : ICQGCurveHeaders, QUAREVIACurveHeaders, IEnumerable {
        
        /// <summary>
        /// Same enumerator declaration. It is the only member declared on this class.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalTypeRef=typeof(EnumeratorToEnumVariantMarshaler))]
        [DispId(-4)]
        public virtual extern IEnumerator GetEnumerator();
    }
    
    /// <summary>
    /// Stores the list of custom studies that use a symbol in their Extra resources
    /// </summary>
    [ComImport()]
    [Guid("0ADEBF98-D20B-4595-BFDA-4BF83E675445")]
    [ClassInterface(ClassInterfaceType.None)]
    public class QUAREVIACustomStudiesClass : ICQGCustomStudies, QUAREVIACustomStudies, IEnumerable {
        
        /// <summary>
        /// Same enumerator declaration. It yields only the studies that were loaded through
        /// BarCharting on one of their symbols.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalTypeRef=typeof(EnumeratorToEnumVariantMarshaler))]
        [DispId(-4)]
        public virtual extern IEnumerator GetEnumerator();
        
        /// <summary>
        ///         Gets the custom study by specified id
        ///
        /// Parameters:
        ///         [in] BSTR id_: the id of the requested custom study
        /// Returns:
        /// The requested custom study or NULL
        ///
        /// Remarks:
        ///         Since a custom study may be associated with several symbols, it is not possible directly get it from
        /// QUAREVIASymbol object, so it is only possible from QUAREVIACustomStudies collection.
        /// 
        /// Available custom studies will be a part of the collection only if QUAREVIASymbol.BarCharting was called for one of the symbols used by the custom studies.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        [return: MarshalAs(UnmanagedType.Interface)]
        [DispId(1)]
        public virtual extern QUAREVIACustomStudy get_ItemById([In] [MarshalAs(UnmanagedType.BStr)] string id_);
    }
    
    /// <summary>
    /// The class represents a custom study, i.e. it can be an indicator, applier or a drawing
    /// </summary>
    [ComImport()]
    [Guid("DBCF3491-7147-40DE-80E3-2E86C8DFF280")]
    [ClassInterface(ClassInterfaceType.None)]
    public class QUAREVIACustomStudyClass : ICQGCustomStudy, QUAREVIACustomStudy, IEnumerable {
        
        /// <summary>
        /// The same DISPID_NEWENUM enumerator pattern as the other wrappers. The custom marshaler
        /// must stay, or the IEnumVARIANT result cannot be handed out as an IEnumerator.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalTypeRef=typeof(EnumeratorToEnumVariantMarshaler))]
        [DispId(-4)]
        public virtual extern IEnumerator GetEnumerator();
        
        /// <summary>
        ///         Provide functionality to set several tags for the object.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        [return: MarshalAs(UnmanagedType.Struct)]
        [DispId(7)]
        public virtual extern object get_Tag([In] [MarshalAs(UnmanagedType.BStr)] string tag_name);
        
        /// <summary>
        ///         Provide functionality to set several tags for the object.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(7)]
        public virtual extern void set_Tag([In] [MarshalAs(UnmanagedType.BStr)] string tag_name, [In] [MarshalAs(UnmanagedType.Struct)] object pVal);
        
        /// <summary>
        ///         Returns bar index for specific date.
        ///
        /// Parameters:
        ///         [in] DATE date - the requested date. Zero means now(in terms of its symbol)
        /// Returns:
        ///         int - Calculated index, -1 if the date is not found.
        ///
        /// </summary>
        [DispId(11)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int IndexForDate([In] DateTime date_);
    }
    
    /// <summary>
    /// One of the QUAREVIACell.Quotes, QUAREVIACellOrderBook.Quotes objects
    /// 
    /// The class can be considered as a read-only collection of QUAREVIAQuote objects
    /// </summary>
    [ComImport()]
    [Guid("73653B35-3DE6-4924-9627-E7250C414CF2")]
    [ClassInterface(ClassInterfaceType.None)]
    public class CQGDOMQuotesClass : ICQGDOMQuotes, CQGDOMQuotes, IEnumerable {
        
        /// <summary>
        /// Same enumerator declaration. It walks quote objects; for a lookup at one price, use
        /// get_ItemByPrice.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalTypeRef=typeof(EnumeratorToEnumVariantMarshaler))]
        [DispId(-4)]
        public virtual extern IEnumerator GetEnumerator();
        
        /// <summary>
        /// Wraps the price lookup for DOM quotes, DISPID 1. round_to_better defaults to true, both
        /// through DefaultParameterValue for COM and Optional for callers that omit it, so leaving
        /// it out is not the same as passing false. When the price lies between levels, the flag
        /// decides whether the lookup snaps to a better level. The double is passed by value with
        /// no rounding on the .NET side, so any tick alignment happens in the COM server.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        [return: MarshalAs(UnmanagedType.Interface)]
        [DispId(1)]
        public virtual extern QUAREVIAQuote get_ItemByPrice([In] double price_, [Optional, DefaultParameterValue(true), In] bool round_to_better);
    }
    
    /// <summary>
    /// A collection of symbols that have a particular means to get a data snapshot from the data source (such as IDC), retrieved from CQGCEL.DataSources.DataSourceSymbols
    /// </summary>
    [ComImport()]
    [Guid("89289DB8-D0E4-41AD-BFBA-0014E14FCA41")]
    [ClassInterface(ClassInterfaceType.None)]
    public class QUAREVIADataSourceSymbolsClass : ICQGDataSourceSymbols, QUAREVIADataSourceSymbols, IEnumerable {
        
        /// <summary>
        /// Same enumerator declaration. It is the only member declared on this class.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalTypeRef=typeof(EnumeratorToEnumVariantMarshaler))]
        [DispId(-4)]
        public virtual extern IEnumerator GetEnumerator();
    }
}
