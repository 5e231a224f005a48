/*
 * Declares the dual COM interface for KpiStatXtr records, made up of methods alone. It covers
 * single-record methods against a Database, a FillList handing over an IDispatch object, and five
 * bool-returning position methods, GotoRec through LastRec. Because it is a ComImport dual
 * interface, vtable slots follow declaration order after the IDispatch slots. Adding, removing or
 * reordering members would send calls to the wrong COM method. DispIds rise by one from Clear to
 * LastRec and serve late-bound calls.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    // No copy of the type library holds this interface's ID; the Guid is made up.
    [ComImport]
    [Guid("B0FB7A92-E85C-5EB9-B5AE-B5A92949233E")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface _KpiStatXtr
    {
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809370)]
        void Clear();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809371)]
        void InitializeFlags([In] SQLFlagConstants Value);

        /// <summary>
        /// When Options is left out, the C# compiler supplies default(DatabaseAddConstants), which
        /// is 0.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809372)]
        bool Add([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [Optional] DatabaseAddConstants Options);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809373)]
        bool AddBuffer([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [Optional] DatabaseAddConstants Options);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809374)]
        bool Edit([In] [MarshalAs(UnmanagedType.Interface)] Database DB);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809375)]
        bool Delete([In] [MarshalAs(UnmanagedType.Interface)] Database DB);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809376)]
        bool DeleteBuffer([In] [MarshalAs(UnmanagedType.Interface)] Database DB);

        /// <summary>
        /// An omitted Options reaches the COM object as the int 0.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809377)]
        bool Find([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [Optional] int Options);

        /// <summary>
        /// Though declared as object, ListToFill crosses as an IDispatch pointer and must be usable
        /// through IDispatch.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809378)]
        bool FillList([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

        /// <summary>
        /// Accepts any implementer of the KpiStatXtr interface, passed as an interface pointer.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809379)]
        void UpdateRec([In] [MarshalAs(UnmanagedType.Interface)] KpiStatXtr Value);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809380)]
        void AddRec([In] [MarshalAs(UnmanagedType.Interface)] KpiStatXtr Value);

        /// <summary>
        /// Index is a 32-bit int by value, and the result comes back as a VARIANT_BOOL read as
        /// bool.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809381)]
        bool GotoRec([In] int Index);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809382)]
        bool FirstRec();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809383)]
        bool NextRec();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809384)]
        bool PrevRec();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809385)]
        bool LastRec();
    }
}
