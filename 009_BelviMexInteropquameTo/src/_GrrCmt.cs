/*
 * Gives managed code typed access to a COM dual interface for GrrCmt records. It covers clearing,
 * SQL flag setup, adding, editing, deleting and finding against a Database, filling a list, and
 * record navigation. The runtime's COM interop carries each call to the unmanaged object and turns
 * its retval into the declared return type. Dispatch ids go from 0x60030012 for Clear to
 * 0x60030021 for LastRec, one per member in declaration order.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo {
    /// <summary>
    /// Records the interface's type-library flags: hidden, dual, non-extensible and dispatchable.
    /// Being dual, it can be called either through the vtable or through IDispatch by dispatch id.
    /// </summary>
    [Guid("F2AB0797-28DB-43C6-BD21-AA98DB496034")]
    [ComImport]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface _GrrCmt {
        
        [DispId(0x60030012)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Clear();

        [DispId(0x60030013)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void InitializeFlags([In] SQLFlagConstants Value);

        [DispId(0x60030014)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Add([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] DatabaseAddConstants Options);

        [DispId(0x60030015)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool AddBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] DatabaseAddConstants Options);

        [DispId(0x60030016)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Edit([In][MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(0x60030017)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Delete([In][MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(0x60030018)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool DeleteBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB);

        /// <summary>
        /// Options here is a plain int, not the DatabaseAddConstants enum used by Add and
        /// AddBuffer, and omitting it passes 0.
        /// </summary>
        [DispId(0x60030019)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Find([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] int Options);

        [DispId(0x6003001A)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool FillList([In][MarshalAs(UnmanagedType.Interface)] Database DB, [MarshalAs(UnmanagedType.IDispatch)][In] object ListToFill);

        [DispId(0x6003001B)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void UpdateRec([MarshalAs(UnmanagedType.Interface)][In] GrrCmt Value);

        [DispId(0x6003001C)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void AddRec([MarshalAs(UnmanagedType.Interface)][In] GrrCmt Value);

        [DispId(0x6003001D)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool GotoRec([In] int Index);

        [DispId(0x6003001E)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool FirstRec();

        [DispId(0x6003001F)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool NextRec();

        /// <summary>
        /// The attribute order differs from the neighbouring members but changes nothing, and the
        /// DispId still continues the sequence at 0x60030020.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030020)]
        bool PrevRec();

        [DispId(0x60030021)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool LastRec();
    }
}
