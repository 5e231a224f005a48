/*
 * Declares a COM dual interface that lets managed code drive an unmanaged object holding GmdlRef
 * records. Its members cover reset and flag setup, adding, editing, deleting and finding against a
 * Database, filling a list, and moving between records. The runtime's COM interop routes each call
 * to the object, and no member runs as managed code. Its 16 dispatch ids run from 0x60030014 to
 * 0x60030023 in declaration order.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo {
    /// <summary>
    /// Reordering or inserting members shifts vtable slots and breaks early-bound callers. Changing
    /// a DispId breaks late-bound callers, so both must follow the type library.
    /// </summary>
    [ComImport]
    [Guid("BC40A90E-3CD7-4235-A4D9-12C427A5A7D8")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface _GmdlRef {
        [DispId(0x60030014)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Clear();

        [DispId(0x60030015)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void InitializeFlags([In] SQLFlagConstants Value);

        [DispId(0x60030016)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Add([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] DatabaseAddConstants Options);

        [DispId(0x60030017)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool AddBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] DatabaseAddConstants Options);

        [DispId(0x60030018)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Edit([In][MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(0x60030019)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Delete([In][MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(0x6003001A)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool DeleteBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB);

        /// <summary>
        /// Options is optional, and when a C# caller omits it, 0 is passed.
        /// </summary>
        [DispId(0x6003001B)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Find([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] int Options);

        [DispId(0x6003001C)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool FillList([In][MarshalAs(UnmanagedType.Interface)] Database DB, [MarshalAs(UnmanagedType.IDispatch)][In] object ListToFill);

        [DispId(0x6003001D)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void UpdateRec([MarshalAs(UnmanagedType.Interface)][In] GmdlRef Value);

        [DispId(0x6003001E)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void AddRec([MarshalAs(UnmanagedType.Interface)][In] GmdlRef Value);

        /// <summary>
        /// Index is a 32-bit int passed straight to the COM object. As with the other bool members,
        /// a failing HRESULT surfaces as an exception.
        /// </summary>
        [DispId(0x6003001F)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool GotoRec([In] int Index);

        [DispId(0x60030020)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool FirstRec();

        [DispId(0x60030021)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool NextRec();

        [DispId(0x60030022)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool PrevRec();

        [DispId(0x60030023)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool LastRec();
    }
}
