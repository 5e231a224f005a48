/*
 * Exposes a COM dual interface to managed code as a ComImport declaration with bodiless members,
 * so every call goes through the runtime to the underlying COM object. Its member list has the
 * same shape as the other underscore interfaces beside it. GageTyp is the type passed to UpdateRec
 * and AddRec, and the DispIds rise by one in declaration order from 0x60030018.
 */
namespace quameTo
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Late-bound callers reach each member by its DispId through IDispatch. These ids, like the
    /// Guid, must agree with what the COM server publishes, or the call reaches the wrong member or
    /// fails.
    /// </summary>
    [Guid("50A72B74-6014-4DB9-ABAD-E6576358D515"), ComImport, TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface _GageTyp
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
        bool Delete([MarshalAs(UnmanagedType.Interface), In] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001e)]
        bool DeleteBuffer([MarshalAs(UnmanagedType.Interface), In] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001f)]
        bool Find([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional, In] int Options);
        /// <summary>
        /// ListToFill is passed to the server as an IDispatch pointer rather than as a typed
        /// interface, while DB goes over as a plain interface pointer.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030020)]
        bool FillList([MarshalAs(UnmanagedType.Interface), In] Database DB, [MarshalAs(UnmanagedType.IDispatch), In] object ListToFill);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030021)]
        void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] GageTyp Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030022)]
        void AddRec([MarshalAs(UnmanagedType.Interface), In] GageTyp Value);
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
