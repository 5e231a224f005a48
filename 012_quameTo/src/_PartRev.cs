/*
 * Maps a dual COM interface onto managed calls; the CLR routes each member to the unmanaged object
 * and holds no logic of its own. Early-bound calls use the vtable slot given by declaration order,
 * while late-bound callers use IDispatch with each member's DispId. Most members take a Database
 * interface and return a bool, and two take a PartRev object instead.
 */
namespace quameTo
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// This GUID is the IID that the object must answer in QueryInterface. 0x10d0 decomposes into
    /// 0x1000 FDispatchable, 0x80 FNonExtensible, 0x40 FDual and 0x10 FHidden.
    /// </summary>
    [ComImport, Guid("72396F79-23A4-4528-889C-D13AB020D2B9"), TypeLibType((short) 0x10d0)]
    public interface _PartRev
    {
        /// <summary>
        /// The order of members defines the vtable, so reordering breaks early binding even when
        /// the DispIds stay correct. The IDs begin at 0x6003001e.
        /// </summary>
        [DispId(0x6003001e), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Clear();
        [DispId(0x6003001f), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void InitializeFlags([In] SQLFlagConstants Value);
        /// <summary>
        /// Because PreserveSig is absent, a failed HRESULT throws rather than returning false, and
        /// the bool travels as VARIANT_BOOL. An omitted Options arrives as 0.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030020)]
        bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [DispId(0x60030021), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030022)]
        bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x60030023), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030024)]
        bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030025)]
        bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);
        /// <summary>
        /// ListToFill is passed as an IDispatch pointer, so the COM side can drive it only through
        /// late binding.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030026)]
        bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// This void call reports failure only by throwing, and Value crosses as a PartRev
        /// interface pointer.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030027)]
        void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] PartRev Value);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030028)]
        void AddRec([In, MarshalAs(UnmanagedType.Interface)] PartRev Value);
        /// <summary>
        /// Index crosses as a 32-bit int by value, and the bool result is marshaled like the
        /// others.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030029)]
        bool GotoRec([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003002a)]
        bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003002b)]
        bool NextRec();
        [DispId(0x6003002c), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool PrevRec();
        /// <summary>
        /// LastRec ends at 0x6003002d, making 16 IDs from 0x1e to 0x2d. The _PartGrp interface
        /// reuses some of these numbers for other members.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003002d)]
        bool LastRec();
    }
}
