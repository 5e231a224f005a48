/*
 * Declares five COM interfaces that give managed code typed access to record objects held by a COM
 * server, one interface per record kind. Each interface has the same shape. Clear and
 * InitializeFlags reset the record. A set of calls takes a Database to add, edit, delete, find or
 * list records. UpdateRec and AddRec take another record of the same kind. Cursor calls return a
 * bool. Last come the per-record properties. No state is kept on the managed side, because every
 * call and property access is forwarded to the COM object. Declaration order, GUIDs and DispIds
 * bind these declarations to the server's members, so none of them can be reordered or renumbered.
 */
namespace BelviMex.Interop.quameTo
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// The GUID is the interface identifier the runtime passes to QueryInterface when a COM object
    /// is cast to this type, so it must equal the server's IID. FDual means members can be reached
    /// by vtable slot, which follows declaration order, and also by DispId through IDispatch.
    /// </summary>
    [ComImport, Guid("6197D493-5C2B-477A-A4AF-3E11269F4003"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface _SmplReqOpt
    {
        /// <summary>
        /// DispIds in this interface run consecutively in declaration order, from 0x60030016 for
        /// Clear to 0x60030025 for LastRec. Each value must stay on its member, or a late-bound
        /// caller would reach a different member than it names.
        /// </summary>
        [DispId(0x60030016), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Clear();
        /// <summary>
        /// InternalCall with MethodCodeType.Runtime leaves the body to the runtime. The runtime
        /// marshals the arguments and forwards the call to the COM object, so there is no managed
        /// code behind any method here to step into.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030017)]
        void InitializeFlags([In] SQLFlagConstants Value);
        /// <summary>
        /// Options is [Optional] with no default value, so a C# caller that omits it passes the
        /// enum's zero value. The bool result crosses as a VARIANT_BOOL and is mapped to true or
        /// false.
        /// </summary>
        [DispId(0x60030018), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Add([MarshalAs(UnmanagedType.Interface), In] Database DB, [In, Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030019)]
        bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [DispId(0x6003001a), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003001b)]
        bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x6003001c), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        /// <summary>
        /// Find's Options is a plain int rather than an enum, so any integer reaches the server
        /// unchanged. If the caller omits it, zero is passed.
        /// </summary>
        [DispId(0x6003001d), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);
        /// <summary>
        /// ListToFill is marshaled as an IDispatch pointer. It can be any COM object, or a managed
        /// object that the runtime wraps so COM can call it. The Database argument, by contrast,
        /// must implement the typed Database interface.
        /// </summary>
        [DispId(0x6003001e), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool FillList([MarshalAs(UnmanagedType.Interface), In] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// UpdateRec and AddRec take a record of this same kind. MarshalAs Interface hands the
        /// server a reference to that object rather than a value.
        /// </summary>
        [DispId(0x6003001f), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void UpdateRec([MarshalAs(UnmanagedType.Interface), In] SmplReqOpt Value);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030020)]
        void AddRec([In, MarshalAs(UnmanagedType.Interface)] SmplReqOpt Value);
        /// <summary>
        /// Index crosses unchanged as a 32-bit integer. No range or base is checked on this side,
        /// so an out-of-range value is handled entirely by the server.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030021)]
        bool GotoRec([In] int Index);
        /// <summary>
        /// FirstRec, NextRec, PrevRec and LastRec take no arguments. Any position they move is
        /// therefore kept by the COM object and shared by every caller holding a reference to that
        /// same object.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030022)]
        bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030023)]
        bool NextRec();
        [DispId(0x60030024), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool PrevRec();
        [DispId(0x60030025), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool LastRec();

        // Record fields with their SQL flags, and the other members the VB callers use;
        // DispIds where the VB copies give them.
        [DispId(1745027092)]
        int Buffer { get; set; }
        /// <summary>
        /// IndexerName gives this indexer the metadata name Count. C# code reads it as obj[db],
        /// while COM sees a property named Count that takes a Database. The result is a VARIANT
        /// unpacked into a boxed object, so callers must cast it to the type the server puts in it.
        /// </summary>
        [DispId(1745027073)]
        [IndexerName("Count")]
        object this[[In, MarshalAs(UnmanagedType.Interface)] Database DB] { [return: MarshalAs(UnmanagedType.Struct)] get; }
        /// <summary>
        /// Lstr crosses as a BSTR both ways. On set, the runtime allocates one from the managed
        /// string and frees it after the call. On get, it copies the returned BSTR into a managed
        /// string and frees it.
        /// </summary>
        [DispId(1745027080)]
        string Lstr { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        /// <summary>
        /// Ndx is a plain 32-bit integer read and written directly on the COM object, with no range
        /// enforced on this side.
        /// </summary>
        [DispId(1745027110)]
        int Ndx { get; set; }
        [DispId(1745027084)]
        int Sreq { get; set; }
        /// <summary>
        /// SreqFlag is typed with SQLFlagConstants, the same enum InitializeFlags takes. Any
        /// integer cast to that enum passes through without validation.
        /// </summary>
        [DispId(1745027085)]
        SQLFlagConstants SreqFlag { get; set; }
        [DispId(1745027082)]
        int Typ { get; set; }
    }

    /// <summary>
    /// _SmplReqPart has the same method list as _SmplReqOpt, but its DispIds start two lower:
    /// 0x60030014 for Clear, running to 0x60030023 for LastRec. Copying members between interfaces
    /// must keep each interface's own numbers.
    /// </summary>
    [ComImport, Guid("FDC13FDB-1C51-43F1-A004-C080F3DFD669"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface _SmplReqPart
    {
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030014)]
        void Clear();
        [DispId(0x60030015), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void InitializeFlags([In] SQLFlagConstants Value);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030016)]
        bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030017)]
        bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [DispId(0x60030018), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Edit([MarshalAs(UnmanagedType.Interface), In] Database DB);
        [DispId(0x60030019), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x6003001a), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003001b)]
        bool Find([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional, In] int Options);
        [DispId(0x6003001c), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [MarshalAs(UnmanagedType.IDispatch), In] object ListToFill);
        /// <summary>
        /// Value is typed SmplReqPart, so only a part record, not one of the other record kinds
        /// here, can be passed to UpdateRec or AddRec.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003001d)]
        void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] SmplReqPart Value);
        [DispId(0x6003001e), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void AddRec([In, MarshalAs(UnmanagedType.Interface)] SmplReqPart Value);
        /// <summary>
        /// GotoRec is 0x6003001f here, against 0x60030021 in _SmplReqOpt, so a DispId cannot be
        /// carried from one interface to another by member name.
        /// </summary>
        [DispId(0x6003001f), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool GotoRec([In] int Index);
        [DispId(0x60030020), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030021)]
        bool NextRec();
        [DispId(0x60030022), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool PrevRec();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030023)]
        bool LastRec();

        // Record fields with their SQL flags, and the other members the VB callers use;
        // DispIds where the VB copies give them.
        [DispId(1745027090)]
        int Buffer { get; set; }
        /// <summary>
        /// The indexer carries DispId 1745027073 in each interface where that attribute appears.
        /// DispIds are resolved per interface, so equal values in different interfaces do not
        /// collide.
        /// </summary>
        [DispId(1745027073)]
        [IndexerName("Count")]
        object this[[In, MarshalAs(UnmanagedType.Interface)] Database DB] { [return: MarshalAs(UnmanagedType.Struct)] get; }
        /// <summary>
        /// Part is the one property here not found on the other interfaces, and it is a plain int.
        /// Sreq and SreqFlag follow with the same types they have in _SmplReqOpt.
        /// </summary>
        [DispId(1745027080)]
        int Part { get; set; }
        [DispId(1745027082)]
        int Sreq { get; set; }
        [DispId(1745027083)]
        SQLFlagConstants SreqFlag { get; set; }
    }

    /// <summary>
    /// _SmplReqPrcs matches _SmplReqPart member for member, with the same DispIds. It differs in
    /// its GUID, in the Prcs property, and in UpdateRec and AddRec taking SmplReqPrcs.
    /// </summary>
    [ComImport, TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable), Guid("04E72742-B297-482E-8C42-F9C182972C20")]
    public interface _SmplReqPrcs
    {
        [DispId(0x60030014), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Clear();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030015)]
        void InitializeFlags([In] SQLFlagConstants Value);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030016)]
        bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [DispId(0x60030017), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool AddBuffer([MarshalAs(UnmanagedType.Interface), In] Database DB, [In, Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030018)]
        bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x60030019), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003001a)]
        bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x6003001b), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Find([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional, In] int Options);
        [DispId(0x6003001c), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [MarshalAs(UnmanagedType.IDispatch), In] object ListToFill);
        /// <summary>
        /// The parameter type ties UpdateRec to SmplReqPrcs records. Passing a record of another
        /// kind does not compile, even though the DispId equals the one in _SmplReqPart.
        /// </summary>
        [DispId(0x6003001d), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void UpdateRec([MarshalAs(UnmanagedType.Interface), In] SmplReqPrcs Value);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003001e)]
        void AddRec([MarshalAs(UnmanagedType.Interface), In] SmplReqPrcs Value);
        [DispId(0x6003001f), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool GotoRec([In] int Index);
        [DispId(0x60030020), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030021)]
        bool NextRec();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030022)]
        bool PrevRec();
        [DispId(0x60030023), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool LastRec();

        // Record fields with their SQL flags, and the other members the VB callers use;
        // DispIds where the VB copies give them.
        [DispId(1745027090)]
        int Buffer { get; set; }
        [DispId(1745027073)]
        [IndexerName("Count")]
        object this[[In, MarshalAs(UnmanagedType.Interface)] Database DB] { [return: MarshalAs(UnmanagedType.Struct)] get; }
        /// <summary>
        /// Prcs holds the same DispId, 1745027080, that Part holds in _SmplReqPart and Lstr holds
        /// in _SmplReqOpt. Each interface keeps its own table of numbers.
        /// </summary>
        [DispId(1745027080)]
        int Prcs { get; set; }
        [DispId(1745027082)]
        int Sreq { get; set; }
        [DispId(1745027083)]
        SQLFlagConstants SreqFlag { get; set; }
    }

    /// <summary>
    /// _SmplReqState keeps the 0x60030014 to 0x60030023 numbering for its methods. Its Buffer,
    /// Sreq, SreqFlag and State properties carry no DispId attribute.
    /// </summary>
    [ComImport, Guid("E70F5313-5B7E-4BEF-9093-F7F7FB0B2379"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface _SmplReqState
    {
        [DispId(0x60030014), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Clear();
        [DispId(0x60030015), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void InitializeFlags([In] SQLFlagConstants Value);
        [DispId(0x60030016), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030017)]
        bool AddBuffer([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional, In] DatabaseAddConstants Options);
        [DispId(0x60030018), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030019)]
        bool Delete([MarshalAs(UnmanagedType.Interface), In] Database DB);
        [DispId(0x6003001a), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003001b)]
        bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] int Options);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003001c)]
        bool FillList([MarshalAs(UnmanagedType.Interface), In] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// UpdateRec and AddRec here accept only SmplReqState records, passed as interface pointers
        /// like the record arguments of the other interfaces.
        /// </summary>
        [DispId(0x6003001d), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] SmplReqState Value);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003001e)]
        void AddRec([MarshalAs(UnmanagedType.Interface), In] SmplReqState Value);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003001f)]
        bool GotoRec([In] int Index);
        [DispId(0x60030020), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool FirstRec();
        [DispId(0x60030021), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool NextRec();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030022)]
        bool PrevRec();
        [DispId(0x60030023), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool LastRec();

        // Record fields with their SQL flags, and the other members the VB callers use;
        // DispIds where the VB copies give them.
        int Buffer { get; set; }
        /// <summary>
        /// With no DispId, these properties are tied to the server's members only through their
        /// vtable position. Their order relative to each other and to the indexer must not change.
        /// </summary>
        int Sreq { get; set; }
        SQLFlagConstants SreqFlag { get; set; }
        int State { get; set; }
        /// <summary>
        /// The indexer uses fully qualified attribute names. It still carries the same DispId,
        /// Count name, Database parameter and VARIANT result as the indexers in the other
        /// interfaces.
        /// </summary>
        [System.Runtime.InteropServices.DispId(1745027073), System.Runtime.CompilerServices.IndexerName("Count")]
        object this[[System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB] { [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] get; }
    }

    /// <summary>
    /// _SmplReqTest numbers its methods from 0x60030016 to 0x60030025, as _SmplReqOpt does. It
    /// declares no Count indexer, so this record kind offers no obj[db] access.
    /// </summary>
    [ComImport, Guid("C0922628-D01F-49B0-A433-9C32F85317F3"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface _SmplReqTest
    {
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030016)]
        void Clear();
        [DispId(0x60030017), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void InitializeFlags([In] SQLFlagConstants Value);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030018)]
        bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030019)]
        bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [DispId(0x6003001a), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Edit([MarshalAs(UnmanagedType.Interface), In] Database DB);
        [DispId(0x6003001b), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x6003001c), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x6003001d), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] int Options);
        [DispId(0x6003001e), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// Value must be a SmplReqTest record. Because it crosses as an interface pointer, any
        /// change the server makes to that object is visible through the caller's own reference.
        /// </summary>
        [DispId(0x6003001f), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void UpdateRec([MarshalAs(UnmanagedType.Interface), In] SmplReqTest Value);
        [DispId(0x60030020), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void AddRec([In, MarshalAs(UnmanagedType.Interface)] SmplReqTest Value);
        /// <summary>
        /// GotoRec is 0x60030021 here, the same as in _SmplReqOpt and two above its value in the
        /// Part, Prcs and State interfaces.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030021)]
        bool GotoRec([In] int Index);
        [DispId(0x60030022), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030023)]
        bool NextRec();
        [DispId(0x60030024), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool PrevRec();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030025)]
        bool LastRec();

        // Record fields with their SQL flags, and the other members the VB callers use;
        // DispIds where the VB copies give them.
        int Buffer { get; set; }
        /// <summary>
        /// Id, Sreq, Test and Tndx are plain 32-bit integers with no DispId attribute, so, like
        /// Buffer, they reach the server by declaration position alone.
        /// </summary>
        int Id { get; set; }
        int Sreq { get; set; }
        /// <summary>
        /// SreqFlag uses SQLFlagConstants, the Value type of InitializeFlags, so values set through
        /// either member come from the same enum.
        /// </summary>
        SQLFlagConstants SreqFlag { get; set; }
        int Test { get; set; }
        int Tndx { get; set; }
    }
}
