/*
 * Declares a COM interface through which managed code calls an unmanaged object, either through
 * its dual vtable or by dispatch ID. The runtime supplies every method body, so each call goes
 * straight into the COM object. Most methods take a Database interface and return the object's
 * bool result; the rest take an index, a SmplReqCoTs object, a flag value or nothing.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace quameTo
{
    
    /// <summary>
    /// The GUID is the interface ID the runtime asks the COM object for, so it must match the one
    /// the object implements. The flags mark the interface as hidden, dual, non-extensible and
    /// dispatchable in type library terms.
    /// </summary>
    [ComImport]
    [Guid("26B3FBD8-E5C1-4D2B-8C2B-1B20AAC9A720")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface _SmplReqCoTs
    {
        /// <summary>
        /// Keep the members in this order. For a ComImport interface, declaration order sets the
        /// vtable slots that early-bound calls use, while late-bound IDispatch calls use the
        /// DispId.
        /// </summary>
        [DispId(1610809368)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        void Clear();
        /// <summary>
        /// The enum value crosses to COM as its underlying integer.
        /// </summary>
        [DispId(1610809369)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        void InitializeFlags([In] SQLFlagConstants Value);
        /// <summary>
        /// Options is optional, so a C# caller that leaves it out passes
        /// default(DatabaseAddConstants), which is zero.
        /// </summary>
        [DispId(1610809370)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        bool Add([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] DatabaseAddConstants Options);
        [DispId(1610809371)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        bool AddBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] DatabaseAddConstants Options);
        [DispId(1610809372)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        bool Edit([In][MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(1610809373)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        bool Delete([In][MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(1610809374)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        bool DeleteBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB);
        /// <summary>
        /// Leaving Options out here passes 0.
        /// </summary>
        [DispId(1610809375)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        bool Find([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] int Options);
        /// <summary>
        /// ListToFill is marshaled as an IDispatch pointer, so the object passed must be one that
        /// COM can reach through IDispatch.
        /// </summary>
        [DispId(1610809376)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        bool FillList([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// Value is passed as a pointer to its SmplReqCoTs COM interface.
        /// </summary>
        [DispId(1610809377)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        void UpdateRec([In][MarshalAs(UnmanagedType.Interface)] SmplReqCoTs Value);
        [DispId(1610809378)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        void AddRec([In][MarshalAs(UnmanagedType.Interface)] SmplReqCoTs Value);
        [DispId(1610809379)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        bool GotoRec([In] int Index);
        [DispId(1610809380)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        bool FirstRec();
        [DispId(1610809381)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        bool NextRec();
        [DispId(1610809382)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        bool PrevRec();
        [DispId(1610809383)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        bool LastRec();
    }
}
