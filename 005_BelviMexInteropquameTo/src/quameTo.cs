/*
 * Declares five COM-imported interfaces through which managed code calls methods on objects
 * implemented outside .NET. None holds managed logic, because every member is marked InternalCall
 * and the runtime routes each call across the interop boundary to the component. All five share
 * one shape of sixteen members. They take a Database interface pointer, a flag or option value, a
 * record object of a matching type, or an index, and they return bool or nothing. Each interface
 * is bound by its own Guid and numbers its DispIds on its own, so identical member names in
 * different interfaces never clash.
 */
namespace BelviMex.Interop.quameTo
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// The runtime matches this declaration to the component's interface by the Guid, which must
    /// equal the identifier the component exposes. With no InterfaceType attribute the interface is
    /// treated as dual, and its vtable slots follow declaration order. Members must therefore not
    /// be reordered, inserted or removed, or calls will land on the wrong method.
    /// </summary>
    [ComImport, Guid("314C7AF2-3C40-4022-9B46-9E4F32D1D668"), TypeLibType(0x10D0)]
    public interface _TestDat
    {
        /// <summary>
        /// DispIds here run consecutively in declaration order, from 0x60030022 at Clear to
        /// 0x60030031 at LastRec. Late-bound IDispatch callers reach members by these numbers, so
        /// each must agree with the component's own numbering.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030022)]
        void Clear();
        /// <summary>
        /// The enum argument crosses the boundary as its underlying integer value, so the component
        /// sees only the number, not the managed enum type.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030023)]
        void InitializeFlags([In] SQLFlagConstants Value);
        /// <summary>
        /// PreserveSig is not set, so a failing HRESULT from the component is thrown as an
        /// exception and the bool is the method's return value. DB is passed as an interface
        /// pointer, and Options carries the Optional flag in metadata so callers may leave it out.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030024)]
        bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        /// <summary>
        /// This has exactly the same signature as Add, and only its DispId and vtable slot tell the
        /// two apart. Swapping the two declarations would compile but silently call the other
        /// component method.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030025)]
        bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030026)]
        bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        /// <summary>
        /// Delete and DeleteBuffer also share a signature, so their relative order alone decides
        /// which component method each name reaches.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030027)]
        bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030028)]
        bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        /// <summary>
        /// Options is a plain int here, unlike the enum-typed Options of Add and AddBuffer, so any
        /// integer value is passed through unchecked.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030029)]
    bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] int Options);
        /// <summary>
        /// ListToFill is handed over as an IDispatch pointer rather than a typed interface, so the
        /// component receives a late-bound reference to whatever object the caller supplies.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003002a)]
        bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// The record argument is typed as TestDat and marshalled as an interface pointer.
        /// UpdateRec and AddRec share this signature, so their order matters as well.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003002b)]
        void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] TestDat Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003002c)]
        void AddRec([In, MarshalAs(UnmanagedType.Interface)] TestDat Value);
        /// <summary>
        /// Index is a 32-bit int passed by value, and the bool result comes back from the component
        /// with no range check on the managed side.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003002d)]
    bool GotoRec([In] int Index);
        /// <summary>
        /// FirstRec, NextRec, PrevRec and LastRec take no arguments and return only a bool. Any
        /// position they change lives in the component object, not in managed state.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003002e)]
        bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003002f)]
        bool NextRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030030)]
        bool PrevRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030031)]
        bool LastRec();
    }

    /// <summary>
    /// This interface has the same sixteen members in the same order as _TestDat, but its DispIds
    /// start at 0x60030018. Values such as 0x60030022 mean AddRec here but Clear in _TestDat, which
    /// is valid because each interface numbers its DispIds independently.
    /// </summary>
    [ComImport, TypeLibType(0x10D0), Guid("4286D126-AD7B-43A1-83FA-5A3CFCF5CB59")]
    public interface _TestGrp
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030018)]
        void Clear();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030019)]
        void InitializeFlags([In] SQLFlagConstants Value);
        /// <summary>
        /// As in _TestDat, Add and AddBuffer differ only by slot and DispId (0x6003001a and
        /// 0x6003001b), so their order must be preserved.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001a)]
        bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001b)]
        bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001c)]
        bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001d)]
        bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001e)]
        bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        /// <summary>
        /// Options is again an untyped int, unlike the enum used by Add.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001f)]
    bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] int Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030020)]
        bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// UpdateRec and AddRec here take a TestGrp rather than a TestDat, which is the main typed
        /// difference from the first interface.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030021)]
        void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] TestGrp Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030022)]
        void AddRec([In, MarshalAs(UnmanagedType.Interface)] TestGrp Value);
        /// <summary>
        /// GotoRec sits at 0x60030023, the DispId that Clear has in _TestDat. A late-bound caller
        /// must use the right interface or it will invoke a different member.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030023)]
    bool GotoRec([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030024)]
        bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030025)]
        bool NextRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030026)]
        bool PrevRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030027)]
        bool LastRec();
    }

    /// <summary>
    /// The DispIds here match _TestGrp exactly, from 0x60030018 to 0x60030027, so the Guid and the
    /// record parameter type are the only things that separate the two declarations.
    /// </summary>
    [ComImport, TypeLibType(0x10D0), Guid("598F180F-20E9-49CC-8CB0-E7548B67718A")]
    public interface _UnitTyp
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030018)]
        void Clear();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030019)]
        void InitializeFlags([In] SQLFlagConstants Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001a)]
        bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001b)]
        bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001c)]
        bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001d)]
        bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001e)]
        bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001f)]
    bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] int Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030020)]
        bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// The record parameter is typed UnitTyp and passed as an interface pointer.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030021)]
        void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] UnitTyp Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030022)]
        void AddRec([In, MarshalAs(UnmanagedType.Interface)] UnitTyp Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030023)]
    bool GotoRec([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030024)]
        bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030025)]
        bool NextRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030026)]
        bool PrevRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030027)]
        bool LastRec();
    }

    /// <summary>
    /// DispIds in this interface begin at 0x60030020 and end at 0x6003002f, a third numbering
    /// offset among the five. Copying DispIds from a sibling interface would therefore mis-address
    /// late-bound calls.
    /// </summary>
    [ComImport, TypeLibType(0x10D0), Guid("EC17A670-5F13-4CA5-BFCD-042897171139")]
    public interface _WidgetInf
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030020)]
        void Clear();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030021)]
        void InitializeFlags([In] SQLFlagConstants Value);
        /// <summary>
        /// Add and AddBuffer here use 0x60030022 and 0x60030023, and the two keep their fixed
        /// relative order.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030022)]
        bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030023)]
        bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030024)]
        bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030025)]
        bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030026)]
        bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030027)]
    bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] int Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030028)]
        bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// The record parameter is typed WidgetInf and crosses the boundary as an interface
        /// pointer.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030029)]
        void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] WidgetInf Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003002a)]
        void AddRec([In, MarshalAs(UnmanagedType.Interface)] WidgetInf Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003002b)]
    bool GotoRec([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003002c)]
        bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003002d)]
        bool NextRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003002e)]
        bool PrevRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003002f)]
        bool LastRec();
    }

    /// <summary>
    /// This interface uses the same DispId numbering as _TestGrp and _UnitTyp. Only the Guid and
    /// the WidgetOpt record type distinguish it.
    /// </summary>
    [ComImport, Guid("FD563332-1D13-4172-8C57-0490D78B7F3C"), TypeLibType(0x10D0)]
    public interface _WidgetOpt
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030018)]
        void Clear();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030019)]
        void InitializeFlags([In] SQLFlagConstants Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001a)]
        bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001b)]
        bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001c)]
        bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001d)]
        bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001e)]
        bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001f)]
    bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] int Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030020)]
        bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// UpdateRec and AddRec take a WidgetOpt, and their consecutive DispIds 0x60030021 and
        /// 0x60030022 must stay in step with the component.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030021)]
        void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] WidgetOpt Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030022)]
        void AddRec([In, MarshalAs(UnmanagedType.Interface)] WidgetOpt Value);
        /// <summary>
        /// GotoRec and the four navigation members that follow end the vtable, and their order
        /// matters as much as that of the members above.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030023)]
    bool GotoRec([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030024)]
        bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030025)]
        bool NextRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030026)]
        bool PrevRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030027)]
        bool LastRec();
    }
}
