/*
 * Wraps an unmanaged COM object in a dual interface, and the runtime routes its calls with no
 * managed code in between. Clear and InitializeFlags return nothing. The calls that take a
 * Database return bool. GotoRec, FirstRec, NextRec, PrevRec and LastRec also return bool.
 * UpdateRec and AddRec take a SmplReqLog object.
 */
namespace BelviMex.Interop.quameTo {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// The Guid is the interface ID that is queried when the runtime casts the COM object to this
    /// type. If it does not match the object's interface, the cast fails.
    /// </summary>
    [ComImport, TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable), Guid("719C1A93-F900-4883-85F6-0A952268F004")]
    public interface _SmplReqLog {
        /// <summary>
        /// DispIds run from 0x6002002a to 0x60020039 in declaration order, which gives sixteen
        /// values for sixteen methods.
        /// </summary>
        [DispId(0x6002002a), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Clear();
        [DispId(0x6002002b), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void InitializeFlags([In] SQLFlagConstants Value);
        [DispId(0x6002002c), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [DispId(0x6002002d), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [DispId(0x6002002e), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x6002002f), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x60020030), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x60020031), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] int Options);
        [DispId(0x60020032), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// Value is marshaled as an interface pointer to a SmplReqLog object, not to this
        /// _SmplReqLog interface, so the argument must be a COM object of that type.
        /// </summary>
        [DispId(0x60020033), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] SmplReqLog Value);
        [DispId(0x60020034), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void AddRec([In, MarshalAs(UnmanagedType.Interface)] SmplReqLog Value);
        /// <summary>
        /// The bool comes back as the method's return value. Because PreserveSig is not set, a
        /// failure HRESULT from the object surfaces as an exception instead of as a false result.
        /// </summary>
        [DispId(0x60020035), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool GotoRec([In] int Index);
        [DispId(0x60020036), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool FirstRec();
        [DispId(0x60020037), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool NextRec();
        [DispId(0x60020038), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool PrevRec();
        [DispId(0x60020039), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool LastRec();
    }
}
