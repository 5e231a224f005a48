/*
 * Declares five COM-imported dual interfaces through which managed code drives unmanaged record
 * objects. Each interface exposes the same operations: reset and flag setup; add, edit, delete and
 * find against a Database interface; filling a dispatch-based list; copying from another record of
 * the same kind; and moving a record cursor. No member has a managed body. Every call is forwarded
 * by the runtime either through the COM object's vtable or, for late-bound callers, through
 * IDispatch by DispId. The interfaces do not inherit from one another, so one record kind's
 * operations are never reachable through another kind's interface.
 */
namespace BelviMex.Interop.quameTo
{
    using global::System;
    using global::System.Runtime.CompilerServices;
    using global::System.Runtime.InteropServices;
    
    
    /// <summary>
    /// The flags hide the interface from type browsers and mark it as dual and dispatchable, so it
    /// can be called through its vtable and through IDispatch. They also mark it non-extensible, so
    /// the IDispatch side exposes only the members declared here. Because the interface is
    /// ComImport, its method order must match the unmanaged vtable slot order. Reordering,
    /// inserting or removing members therefore misroutes early-bound calls even when every DispId
    /// stays the same.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    [Guid("122DC681-B6FE-498E-8457-487AB2CBB266")]
    [ComImport()]
    public interface _KeyChrDef
    {
        /// <summary>
        /// DispIds in this interface run consecutively in declaration order. They are scoped to the
        /// interface, so the interfaces below can reuse the same numbers without collision.
        /// </summary>
        [DispId(1610809370)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Clear();
        
        [DispId(1610809371)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void InitializeFlags([In()] SQLFlagConstants Value);
        
        /// <summary>
        /// No PreserveSig is set, so a failing HRESULT from the unmanaged method surfaces as an
        /// exception, and the bool seen here is the method's retval marshaled from a VARIANT_BOOL.
        /// The Database argument crosses as a COM interface pointer. Options carries the Optional
        /// attribute, so a C# caller may omit it and the default value of its type is passed
        /// instead.
        /// </summary>
        [DispId(1610809372)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Add([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        
        [DispId(1610809373)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool AddBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        
        [DispId(1610809374)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(1610809375)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(1610809376)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        /// <summary>
        /// Options here is a plain int rather than DatabaseAddConstants, so the compiler accepts
        /// any integer and nothing on the managed side limits its value.
        /// </summary>
        [DispId(1610809377)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Find([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] int Options);
        
        /// <summary>
        /// ListToFill is typed object but marshaled as IDispatch, so the argument must be an object
        /// that can be handed over as an IDispatch pointer.
        /// </summary>
        [DispId(1610809378)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool FillList([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// Takes another object of this same record kind as a COM interface pointer, whereas the
        /// methods above take a Database. UpdateRec and AddRec are the only members that accept a
        /// record argument.
        /// </summary>
        [DispId(1610809379)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] KeyChrDef Value);
        
        [DispId(1610809380)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] KeyChrDef Value);
        
        /// <summary>
        /// The index crosses by value as a 32-bit integer. Its base and bounds are not expressed in
        /// this declaration, and the returned bool is the only result that comes back.
        /// </summary>
        [DispId(1610809381)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool GotoRec([In()] int Index);
        
        /// <summary>
        /// FirstRec, NextRec, PrevRec and LastRec take no arguments and return only a bool. Any
        /// position they move is therefore held in the unmanaged object's own state, shared by
        /// every reference to that object.
        /// </summary>
        [DispId(1610809382)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool FirstRec();
        
        [DispId(1610809383)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool NextRec();
        
        [DispId(1610809384)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool PrevRec();
        
        [DispId(1610809385)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool LastRec();
    }
    
    /// <summary>
    /// The member set matches the interface above, but this interface has its own IID and its
    /// DispIds start four lower: Clear is 1610809366 here against 1610809370 there. A late-bound
    /// caller reusing numbers from one interface on the other therefore reaches a different member.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    [Guid("D9D73BD9-027B-406E-A5B8-67DAAFA83E95")]
    [ComImport()]
    public interface _KeyChrMap
    {
        [DispId(1610809366)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Clear();
        
        [DispId(1610809367)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void InitializeFlags([In()] SQLFlagConstants Value);
        
        [DispId(1610809368)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Add([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        
        [DispId(1610809369)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool AddBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        
        /// <summary>
        /// Edit here has the same DispId as Clear in _KeyChrDef, which is why DispIds must always
        /// be read against the interface they belong to.
        /// </summary>
        [DispId(1610809370)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(1610809371)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(1610809372)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(1610809373)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Find([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] int Options);
        
        [DispId(1610809374)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool FillList([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// UpdateRec and AddRec here take a KeyChrMap, not a KeyChrDef, so passing one record kind
        /// to the other's copy methods is a compile error.
        /// </summary>
        [DispId(1610809375)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] KeyChrMap Value);
        
        [DispId(1610809376)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] KeyChrMap Value);
        
        [DispId(1610809377)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool GotoRec([In()] int Index);
        
        [DispId(1610809378)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool FirstRec();
        
        [DispId(1610809379)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool NextRec();
        
        [DispId(1610809380)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool PrevRec();
        
        [DispId(1610809381)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool LastRec();
    }
    
    /// <summary>
    /// _KpiStatHdr and _KpiStatItem declare identical DispIds from Clear through LastRec. They
    /// differ only in their IIDs and in the record type their UpdateRec and AddRec accept.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    [Guid("937423E3-2400-41AF-9C6E-A8540F1B519B")]
    [ComImport()]
    public interface _KpiStatHdr
    {
        [DispId(1610809358)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Clear();
        
        [DispId(1610809359)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void InitializeFlags([In()] SQLFlagConstants Value);
        
        /// <summary>
        /// Add and AddBuffer share one signature, including the optional DatabaseAddConstants, and
        /// sit at adjacent DispIds and vtable slots. Swapping their declaration order would
        /// silently exchange the two operations for early-bound callers.
        /// </summary>
        [DispId(1610809360)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Add([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        
        [DispId(1610809361)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool AddBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        
        [DispId(1610809362)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(1610809363)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(1610809364)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(1610809365)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Find([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] int Options);
        
        [DispId(1610809366)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool FillList([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// Like the copy methods in the other interfaces, this takes the matching record type, here
        /// KpiStatHdr, as an interface pointer.
        /// </summary>
        [DispId(1610809367)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] KpiStatHdr Value);
        
        [DispId(1610809368)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] KpiStatHdr Value);
        
        [DispId(1610809369)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool GotoRec([In()] int Index);
        
        [DispId(1610809370)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool FirstRec();
        
        [DispId(1610809371)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool NextRec();
        
        [DispId(1610809372)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool PrevRec();
        
        [DispId(1610809373)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool LastRec();
    }
    
    /// <summary>
    /// The Guid is the interface identifier the runtime queries for when a COM object is cast to
    /// this type. If the object does not answer that QueryInterface, the cast throws
    /// InvalidCastException.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    [Guid("A502F705-172D-4A5C-A59B-04DF7F16FEF0")]
    [ComImport()]
    public interface _KpiStatItem
    {
        [DispId(1610809358)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Clear();
        
        [DispId(1610809359)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void InitializeFlags([In()] SQLFlagConstants Value);
        
        [DispId(1610809360)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Add([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        
        [DispId(1610809361)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool AddBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        
        [DispId(1610809362)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(1610809363)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(1610809364)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(1610809365)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Find([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] int Options);
        
        /// <summary>
        /// The bool result is converted from VARIANT_BOOL, so any nonzero value the unmanaged side
        /// returns reads as true.
        /// </summary>
        [DispId(1610809366)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool FillList([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// Accepts only KpiStatItem, keeping item records apart from the header records of
        /// _KpiStatHdr even though both interfaces share every DispId.
        /// </summary>
        [DispId(1610809367)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] KpiStatItem Value);
        
        [DispId(1610809368)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] KpiStatItem Value);
        
        [DispId(1610809369)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool GotoRec([In()] int Index);
        
        [DispId(1610809370)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool FirstRec();
        
        [DispId(1610809371)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool NextRec();
        
        [DispId(1610809372)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool PrevRec();
        
        [DispId(1610809373)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool LastRec();
    }
    
    /// <summary>
    /// _KpiStatRow's DispIds start two lower than those of the two interfaces before it: Clear is
    /// 1610809356 here against 1610809358 there. They run through LastRec in the same member order.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    [Guid("FA49B221-147B-43F1-9102-ECDD57DFE0F9")]
    [ComImport()]
    public interface _KpiStatRow
    {
        [DispId(1610809356)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Clear();
        
        [DispId(1610809357)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void InitializeFlags([In()] SQLFlagConstants Value);
        
        [DispId(1610809358)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Add([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        
        [DispId(1610809359)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool AddBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        
        [DispId(1610809360)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(1610809361)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(1610809362)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(1610809363)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Find([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] int Options);
        
        [DispId(1610809364)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool FillList([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// UpdateRec and AddRec here take KpiStatRow, so row records can only be copied from other
        /// row records.
        /// </summary>
        [DispId(1610809365)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] KpiStatRow Value);
        
        [DispId(1610809366)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] KpiStatRow Value);
        
        [DispId(1610809367)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool GotoRec([In()] int Index);
        
        [DispId(1610809368)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool FirstRec();
        
        [DispId(1610809369)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool NextRec();
        
        [DispId(1610809370)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool PrevRec();
        
        /// <summary>
        /// LastRec closes the member list. A member added after it leaves every existing vtable
        /// slot in place, whereas one added earlier shifts every slot that follows it out of line
        /// with the unmanaged object.
        /// </summary>
        [DispId(1610809371)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool LastRec();
    }
}
