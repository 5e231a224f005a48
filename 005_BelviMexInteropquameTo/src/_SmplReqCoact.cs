/*
 * Binds C# code to an unmanaged COM object through a dual interface whose members have no managed
 * body, so the runtime forwards each call. The member list has the same names and signatures as
 * _SmplReqCoVal. Setup calls come first, then calls that take a Database pointer and return bool,
 * then record navigation. UpdateRec and AddRec take a SmplReqCoact object. The same method list
 * sits at a different DispId range.
 */
namespace BelviMex.Interop.quameTo {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// The Guid is the interface ID the runtime asks the object for. FNonExtensible declares that
    /// the object's dispatch members are exactly those listed here.
    /// </summary>
    [ComImport, TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable), Guid("7485CE8B-4EEC-4847-B1D3-F4F76EFEAFB5")]
    public interface _SmplReqCoact {
        /// <summary>
        /// DispIds here run from 0x60020016 to 0x60020025, two below those in _SmplReqCoVal, so a
        /// given number names different methods in the two interfaces: 0x60020018 is Add here but
        /// Clear there. A DispId copied from one interface into the other calls the wrong member.
        /// </summary>
        [DispId(0x60020016), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Clear();
        [DispId(0x60020017), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void InitializeFlags([In] SQLFlagConstants Value);
        [DispId(0x60020018), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [DispId(0x60020019), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [DispId(0x6002001a), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x6002001b), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x6002001c), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x6002001d), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] int Options);
        [DispId(0x6002001e), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        [DispId(0x6002001f), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] SmplReqCoact Value);
        [DispId(0x60020020), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void AddRec([In, MarshalAs(UnmanagedType.Interface)] SmplReqCoact Value);
        [DispId(0x60020021), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool GotoRec([In] int Index);
        [DispId(0x60020022), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool FirstRec();
        [DispId(0x60020023), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool NextRec();
        [DispId(0x60020024), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool PrevRec();
        [DispId(0x60020025), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool LastRec();
    }
}
