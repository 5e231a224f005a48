/*
 * Declares a COM-imported dual interface over one record table, whose members the runtime
 * implements through InternalCall with no managed body. Its sixteen methods are Clear and
 * InitializeFlags, then seven bool operations that take a Database interface pointer. UpdateRec
 * and AddRec take a RuleDef record, and five bool navigation methods close the list. Add and
 * AddBuffer take an Optional DatabaseAddConstants, while Find takes an Optional int.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    /// <summary>
    /// Same member set as _RfcCode with DispIds starting at 1610809372. Both the order and the IDs
    /// must follow this interface's own type library.
    /// </summary>
    [ComImport]
    [Guid("41C456AE-F672-4762-9966-5DB7C2C71A55")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface _RuleDef {
        /// <summary>
        /// Clear's 1610809372 is the same number as AddRec's ID on _RfcInf without conflict,
        /// because a late-bound call resolves the ID against this interface only. From here the IDs
        /// rise by one to LastRec at 1610809387.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809372)]
        void Clear();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809373)]
        void InitializeFlags([In] SQLFlagConstants Value);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809374)]
        bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809375)]
        bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809376)]
        bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809377)]
        bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809378)]
        bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809379)]
        bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);
        /// <summary>
        /// ListToFill is marshalled as IDispatch while DB crosses as a plain interface pointer, so
        /// the list object has to support late binding.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809380)]
        bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// Both record methods take a RuleDef and return void, so a failing HRESULT reaches the
        /// caller as an exception rather than as a false result.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809381)]
        void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] RuleDef Value);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809382)]
        void AddRec([In, MarshalAs(UnmanagedType.Interface)] RuleDef Value);
        /// <summary>
        /// Index crosses unchanged as a 32-bit integer, and the result is bool like the four
        /// navigation methods after it.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809383)]
        bool GotoRec([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809384)]
        bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809385)]
        bool NextRec();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809386)]
        bool PrevRec();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809387)]
        bool LastRec();
    }
}
