/*
 * Declares the COM interface for an AlrRule object. It has the same sixteen members in the same
 * order as _AccLog, but its DispIds run from 0x60090018 to 0x60090027 and UpdateRec and AddRec
 * take an AlrRule. Both vtable position and DispId follow declaration order, so moving a method
 * changes the binding of every call after it.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    /// <summary>
    /// The Guid is the interface identifier requested from the COM object. The managed interface
    /// has no implementation of its own.
    /// </summary>
    [ComImport]
    [TypeLibType((short)0x10D0)]
    [Guid("AFED796E-6B49-4041-B447-FEA1FE2A0FD4")]
    public interface _AlrRule
    {
        /// <summary>
        /// InternalCall means there is no managed body; the runtime forwards the call to the COM
        /// object.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60090018)]
        void Clear();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60090019)]
        void InitializeFlags([In] SQLFlagConstants Value);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6009001A)]
        bool Add([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6009001B)]
        bool AddBuffer([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6009001C)]
        bool Edit([In] [MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6009001D)]
        bool Delete([In] [MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6009001E)]
        bool DeleteBuffer([In] [MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6009001F)]
        bool Find([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [Optional] int Options);
        /// <summary>
        /// ListToFill is marshalled as IDispatch, so the object supplied must be reachable through
        /// IDispatch for the call to marshal.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60090020)]
        bool FillList([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60090021)]
        void UpdateRec([In] [MarshalAs(UnmanagedType.Interface)] AlrRule Value);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60090022)]
        void AddRec([In] [MarshalAs(UnmanagedType.Interface)] AlrRule Value);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60090023)]
        bool GotoRec([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60090024)]
        bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60090025)]
        bool NextRec();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60090026)]
        bool PrevRec();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60090027)]
        bool LastRec();
    }
}
