/*
 * Declares four hidden, dual, non-extensible COM interfaces through which managed code calls
 * record objects implemented in a COM component. Each method is marked InternalCall, so no managed
 * body runs: the runtime forwards each call to the COM object, either through the vtable in
 * declaration order or late-bound through IDispatch by DispId. _PrcsPartMap, _PrcsStateDef and
 * _PrcsStateLog share one shape: Clear and InitializeFlags, writes and lookups that take a
 * Database, AddRec and UpdateRec that take an object of a matching type, and cursor moves from
 * GotoRec to LastRec. _PrcsStateCorp keeps only the lookup, record and cursor members.
 */
namespace quameTo {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;


    /// <summary>
    /// The Guid must equal the interface identifier the COM component exposes, or casting a COM
    /// object to this interface fails. FHidden only hides the interface from type library browsers
    /// and does not change how calls are made.
    /// </summary>
    [ComImport()]
    [Guid("EE41B70A-04D6-4E5D-B6E6-3BBC96F10634")]
    [TypeLibType((TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable))]
    public interface _PrcsPartMap {

        /// <summary>
        /// Member order fixes the vtable slots used for early-bound calls through a dual interface,
        /// so inserting, removing or reordering members sends calls to the wrong methods. The
        /// DispId values serve late-bound callers and must match the component's type library.
        /// </summary>
        [DispId(0x60030014)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        void Clear();

        [DispId(0x60030015)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        void InitializeFlags([In()] quameTo.SQLFlagConstants Value);

        /// <summary>
        /// Options is marked Optional, so a C# caller that omits it passes
        /// default(DatabaseAddConstants), the enum's zero value. The bool result is marshalled as a
        /// COM VARIANT_BOOL.
        /// </summary>
        [DispId(0x60030016)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        bool Add([In()] [MarshalAs(UnmanagedType.Interface)] quameTo.Database DB, [Optional()] [In()] quameTo.DatabaseAddConstants Options);

        /// <summary>
        /// AddBuffer has the same parameters as Add but its own DispId and vtable slot, so the two
        /// reach separate methods in the component.
        /// </summary>
        [DispId(0x60030017)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        bool AddBuffer([In()] [MarshalAs(UnmanagedType.Interface)] quameTo.Database DB, [Optional()] [In()] quameTo.DatabaseAddConstants Options);

        [DispId(0x60030018)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] quameTo.Database DB);

        [DispId(0x60030019)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] quameTo.Database DB);

        [DispId(0x6003001A)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] quameTo.Database DB);

        /// <summary>
        /// Options here is a plain int rather than an enum, so omitting it passes 0.
        /// </summary>
        [DispId(0x6003001B)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        bool Find([In()] [MarshalAs(UnmanagedType.Interface)] quameTo.Database DB, [Optional()] [In()] int Options);

        /// <summary>
        /// ListToFill is marshalled as an IDispatch pointer, so a managed object passed here
        /// reaches the component through a COM-callable wrapper.
        /// </summary>
        [DispId(0x6003001C)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        bool FillList([In()] [MarshalAs(UnmanagedType.Interface)] quameTo.Database DB, [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

        /// <summary>
        /// Value is passed as an interface pointer to a PrcsPartMap object. UpdateRec and AddRec
        /// return nothing, so a failing HRESULT from the component surfaces only as a thrown
        /// exception.
        /// </summary>
        [DispId(0x6003001D)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] quameTo.PrcsPartMap Value);

        [DispId(0x6003001E)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] quameTo.PrcsPartMap Value);

        /// <summary>
        /// Unlike Find and FillList, the navigation members from GotoRec to LastRec take no
        /// Database from the caller, only an int position for GotoRec.
        /// </summary>
        [DispId(0x6003001F)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        bool GotoRec([In()] int Index);

        [DispId(0x60030020)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        bool FirstRec();

        [DispId(0x60030021)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        bool NextRec();

        [DispId(0x60030022)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        bool PrevRec();

        [DispId(0x60030023)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        bool LastRec();
    }
    
    /// <summary>
    /// This interface declares no Add, AddBuffer, Edit, Delete or DeleteBuffer, so through it
    /// callers can only clear, find, list, load and navigate records. Its DispIds run from
    /// 0x60030028 to 0x60030032.
    /// </summary>
    [ComImport()]
    [Guid("59FC940A-5FD9-4B2D-95D0-DE8A1A23F1D9")]
    [TypeLibType((TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable))]
    public interface _PrcsStateCorp {
        
        [DispId(0x60030028)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        void Clear();
        
        [DispId(0x60030029)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        void InitializeFlags([In()] quameTo.SQLFlagConstants Value);
        
        /// <summary>
        /// Find is the first member here that takes a Database. Omitting its optional int Options
        /// passes 0.
        /// </summary>
        [DispId(0x6003002A)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        bool Find([In()] [MarshalAs(UnmanagedType.Interface)] quameTo.Database DB, [Optional()] [In()] int Options);
        
        [DispId(0x6003002B)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        bool FillList([In()] [MarshalAs(UnmanagedType.Interface)] quameTo.Database DB, [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// UpdateRec and AddRec here take a PrcsStateCorp rather than the type used by the other
        /// interfaces. Marshalling as an interface requires a COM-visible object.
        /// </summary>
        [DispId(0x6003002C)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] quameTo.PrcsStateCorp Value);
        
        [DispId(0x6003002D)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] quameTo.PrcsStateCorp Value);
        
        [DispId(0x6003002E)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        bool GotoRec([In()] int Index);
        
        [DispId(0x6003002F)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        bool FirstRec();
        
        [DispId(0x60030030)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        bool NextRec();
        
        [DispId(0x60030031)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        bool PrevRec();
        
        [DispId(0x60030032)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        bool LastRec();
    }
    
    /// <summary>
    /// _PrcsStateDef uses the same DispId range as _PrcsStateLog, 0x6003001A to 0x60030029. DispIds
    /// are resolved per interface, so the two do not clash.
    /// </summary>
    [ComImport()]
    [Guid("02CAA90F-9ED4-4F0C-9F2D-3FD682FAE47C")]
    [TypeLibType((TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable))]
    public interface _PrcsStateDef {
        
        [DispId(0x6003001A)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        void Clear();
        
        [DispId(0x6003001B)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        void InitializeFlags([In()] quameTo.SQLFlagConstants Value);
        
        /// <summary>
        /// Add and AddBuffer are the only members here with an optional enum parameter. An omitted
        /// Options arrives as the enum's zero value.
        /// </summary>
        [DispId(0x6003001C)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        bool Add([In()] [MarshalAs(UnmanagedType.Interface)] quameTo.Database DB, [Optional()] [In()] quameTo.DatabaseAddConstants Options);
        
        [DispId(0x6003001D)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        bool AddBuffer([In()] [MarshalAs(UnmanagedType.Interface)] quameTo.Database DB, [Optional()] [In()] quameTo.DatabaseAddConstants Options);
        
        [DispId(0x6003001E)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] quameTo.Database DB);
        
        [DispId(0x6003001F)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] quameTo.Database DB);
        
        [DispId(0x60030020)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] quameTo.Database DB);
        
        [DispId(0x60030021)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        bool Find([In()] [MarshalAs(UnmanagedType.Interface)] quameTo.Database DB, [Optional()] [In()] int Options);
        
        [DispId(0x60030022)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        bool FillList([In()] [MarshalAs(UnmanagedType.Interface)] quameTo.Database DB, [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// Value must be a PrcsStateDef object, so a record of one of the other types cannot be
        /// passed here.
        /// </summary>
        [DispId(0x60030023)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] quameTo.PrcsStateDef Value);
        
        [DispId(0x60030024)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] quameTo.PrcsStateDef Value);
        
        [DispId(0x60030025)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        bool GotoRec([In()] int Index);
        
        [DispId(0x60030026)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        bool FirstRec();
        
        [DispId(0x60030027)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        bool NextRec();
        
        [DispId(0x60030028)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        bool PrevRec();
        
        [DispId(0x60030029)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        bool LastRec();
    }
    
    /// <summary>
    /// _PrcsStateLog matches _PrcsStateDef member for member, DispIds included. It differs only in
    /// its Guid and in the object type that UpdateRec and AddRec take.
    /// </summary>
    [ComImport()]
    [Guid("49DB8574-42E9-4EDE-BDEB-08FF037C43D8")]
    [TypeLibType((TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable))]
    public interface _PrcsStateLog {
        
        [DispId(0x6003001A)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        void Clear();
        
        [DispId(0x6003001B)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        void InitializeFlags([In()] quameTo.SQLFlagConstants Value);
        
        [DispId(0x6003001C)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        bool Add([In()] [MarshalAs(UnmanagedType.Interface)] quameTo.Database DB, [Optional()] [In()] quameTo.DatabaseAddConstants Options);
        
        [DispId(0x6003001D)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        bool AddBuffer([In()] [MarshalAs(UnmanagedType.Interface)] quameTo.Database DB, [Optional()] [In()] quameTo.DatabaseAddConstants Options);
        
        [DispId(0x6003001E)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] quameTo.Database DB);
        
        [DispId(0x6003001F)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] quameTo.Database DB);
        
        [DispId(0x60030020)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] quameTo.Database DB);
        
        /// <summary>
        /// As in the other interfaces, Find and FillList take the Database on every call instead of
        /// holding one from an earlier call, at least as far as this signature shows.
        /// </summary>
        [DispId(0x60030021)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        bool Find([In()] [MarshalAs(UnmanagedType.Interface)] quameTo.Database DB, [Optional()] [In()] int Options);
        
        [DispId(0x60030022)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        bool FillList([In()] [MarshalAs(UnmanagedType.Interface)] quameTo.Database DB, [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// Value must be a PrcsStateLog object, passed as an interface pointer.
        /// </summary>
        [DispId(0x60030023)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] quameTo.PrcsStateLog Value);
        
        [DispId(0x60030024)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] quameTo.PrcsStateLog Value);
        
        [DispId(0x60030025)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        bool GotoRec([In()] int Index);
        
        [DispId(0x60030026)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        bool FirstRec();
        
        [DispId(0x60030027)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        bool NextRec();
        
        [DispId(0x60030028)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        bool PrevRec();
        
        /// <summary>
        /// LastRec occupies the final vtable slot here. Any member the component adds must be
        /// appended in the same position and with the same DispId, or early-bound calls will no
        /// longer line up.
        /// </summary>
        [DispId(0x60030029)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        bool LastRec();
    }
    
}
