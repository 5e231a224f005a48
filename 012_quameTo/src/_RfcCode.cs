/*
 * Declares the hidden dual COM interface _RfcCode with the shared record calls and no properties.
 * The database calls take a Database and return bool, while UpdateRec and AddRec exchange RfcCode
 * objects. The member order fixes the vtable slots, and the dispatch ids serve late-bound calls.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    /// <summary>
    /// TypeLibType marks the interface hidden, dual, non-extensible and dispatchable, which
    /// together make the value 0x10d0.
    /// </summary>
    [ComImport]
    [Guid("50275255-AEA3-44EC-86AA-73CB395D9E7B")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface _RfcCode {
        /// <summary>
        /// There are sixteen methods, with dispatch ids from 1610809368 for Clear to 1610809383 for
        /// LastRec, one step per method.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809368)]
        void Clear();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809369)]
        void InitializeFlags([In] SQLFlagConstants Value);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809370)]
        bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809371)]
        bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809372)]
        bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809373)]
        bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809374)]
        bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809375)]
        bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);
        /// <summary>
        /// ListToFill is marshaled as IDispatch, so an automation object is expected here rather
        /// than a managed collection.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809376)]
        bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// UpdateRec takes an RfcCode interface pointer, so another record object, not a database,
        /// is the argument.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809377)]
        void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] RfcCode Value);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809378)]
        void AddRec([In, MarshalAs(UnmanagedType.Interface)] RfcCode Value);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809379)]
        bool GotoRec([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809380)]
        bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809381)]
        bool NextRec();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809382)]
        bool PrevRec();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809383)]
        bool LastRec();
    }
}
