/*
 * Exposes an unmanaged COM object to C# as a dual interface, with the runtime supplying each
 * call's implementation. Callers work through three groups of members. Clear and InitializeFlags
 * return nothing. The operations on a Database pointer return bool. For record movement, GotoRec
 * takes an integer index and the other four calls step through the set. UpdateRec and AddRec
 * accept a SmplReqDesc object.
 */
namespace BelviMex.Interop.quameTo {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// FHidden keeps the interface out of type browsers. FDual and FDispatchable let callers bind
    /// either early through the vtable or late through IDispatch.
    /// </summary>
    [ComImport, Guid("7E1A89DE-1922-4D1C-AF87-199C1A46B9C1"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface _SmplReqDesc {
        [DispId(0x6002001e), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Clear();
        [DispId(0x6002001f), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void InitializeFlags([In] SQLFlagConstants Value);
        /// <summary>
        /// Options is marked Optional, so C# callers may omit it and pass only the Database.
        /// </summary>
        [DispId(0x60020020), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [DispId(0x60020021), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [DispId(0x60020022), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x60020023), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x60020024), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x60020025), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] int Options);
        /// <summary>
        /// ListToFill is marshaled as IDispatch, so the callee receives it as a late-bound
        /// automation object rather than as a typed interface.
        /// </summary>
        [DispId(0x60020026), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        [DispId(0x60020027), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] SmplReqDesc Value);
        [DispId(0x60020028), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void AddRec([In, MarshalAs(UnmanagedType.Interface)] SmplReqDesc Value);
        /// <summary>
        /// DispIds run from 0x6002001e to 0x6002002d in declaration order. This range overlaps the
        /// ranges of the other interfaces, where the same numbers belong to different methods.
        /// </summary>
        [DispId(0x60020029), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool GotoRec([In] int Index);
        [DispId(0x6002002a), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool FirstRec();
        [DispId(0x6002002b), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool NextRec();
        [DispId(0x6002002c), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool PrevRec();
        [DispId(0x6002002d), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool LastRec();
    }
}
