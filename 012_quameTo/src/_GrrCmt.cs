/*
 * Declares how managed code reaches a COM object's dual interface, with each member implemented by
 * the runtime as a forwarded COM call and no managed body of its own. Requests carry a Database
 * interface pointer, GrrCmt values are passed to UpdateRec and AddRec, and results come back as a
 * bool or as nothing at all.
 */
namespace quameTo
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// The runtime matches early-bound calls by slot, so the members below must stay in the same
    /// order as in the COM interface. Adding, removing or moving one member shifts every later
    /// slot.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable), ComImport, Guid("F2AB0797-28DB-43C6-BD21-AA98DB496034")]
    public interface _GrrCmt
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030012)]
        void Clear();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030013)]
        void InitializeFlags([In] SQLFlagConstants Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030014)]
        bool Add([MarshalAs(UnmanagedType.Interface), In] Database DB, [In, Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030015)]
        bool AddBuffer([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional, In] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030016)]
        bool Edit([MarshalAs(UnmanagedType.Interface), In] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030017)]
        bool Delete([MarshalAs(UnmanagedType.Interface), In] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030018)]
        bool DeleteBuffer([MarshalAs(UnmanagedType.Interface), In] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030019)]
        bool Find([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional, In] int Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001a)]
        bool FillList([MarshalAs(UnmanagedType.Interface), In] Database DB, [MarshalAs(UnmanagedType.IDispatch), In] object ListToFill);
        /// <summary>
        /// Value crosses to the server as an interface pointer, just as DB does in the calls above.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001b)]
        void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] GrrCmt Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001c)]
        void AddRec([In, MarshalAs(UnmanagedType.Interface)] GrrCmt Value);
        /// <summary>
        /// Index is a plain int passed by value, and the bool result, like those of the calls after
        /// it, is whatever the server returns.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001d)]
        bool GotoRec([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001e)]
        bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001f)]
        bool NextRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030020)]
        bool PrevRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030021)]
        bool LastRec();
    }
}
