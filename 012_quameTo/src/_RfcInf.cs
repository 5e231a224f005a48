/*
 * Declares a COM-imported dual interface over one record table, and the runtime implements every
 * member through InternalCall, so each call goes straight to the COM object behind it. Clear and
 * InitializeFlags come first, then the bool operations from Add through FillList, which take a
 * Database as a plain interface pointer. UpdateRec and AddRec take an RfcInf record, and GotoRec
 * through LastRec return bool. Early-bound callers reach members by vtable slot in declaration
 * order, and late-bound callers reach them by DispId.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    /// <summary>
    /// This interface has the same member list as _RfcCode, but its DispIds start at a different
    /// base (Clear is 1610809362). The numbers are per interface, so they must never be copied from
    /// one interface to another.
    /// </summary>
    [ComImport]
    [Guid("61619B42-A654-4D1E-8FE6-69CE8FBC2292")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface _RfcInf {
        /// <summary>
        /// IDs rise by one per member in declaration order, so the sixteen members run from Clear
        /// at 1610809362 to LastRec at 1610809377.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809362)]
        void Clear();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809363)]
        void InitializeFlags([In] SQLFlagConstants Value);
        /// <summary>
        /// Options is Optional with no default given, so a C# caller that leaves it out passes the
        /// enum's default value, zero.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809364)]
        bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809365)]
        bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809366)]
        bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809367)]
        bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809368)]
        bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        /// <summary>
        /// Options here is a plain int rather than DatabaseAddConstants, so the compiler does not
        /// restrict its value.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809369)]
        bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809370)]
        bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// UpdateRec and AddRec return void, so unlike the bool methods a failing HRESULT reaches
        /// the caller as an exception raised by the runtime.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809371)]
        void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] RfcInf Value);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809372)]
        void AddRec([In, MarshalAs(UnmanagedType.Interface)] RfcInf Value);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809373)]
        bool GotoRec([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809374)]
        bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809375)]
        bool NextRec();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809376)]
        bool PrevRec();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809377)]
        bool LastRec();
    }
}
