/*
 * Declares a dual COM interface of sixteen methods and no properties. It has Clear and
 * InitializeFlags, seven calls that take a Database, UpdateRec and AddRec taking another
 * PartLotUse, and the navigation calls GotoRec through LastRec. Each call is carried out by the
 * component. A failure HRESULT surfaces as a COMException, so an error and a false result take
 * different paths.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    // No copy of the type library holds this interface's ID; the Guid is made up.
    [ComImport]
    [Guid("2F59634D-40CF-5447-84DF-127F7873D1BF")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface _PartLotUse
    {
        /// <summary>
        /// The ids run one apart from 1610809370 for Clear to 1610809385 for LastRec. The same
        /// 1610809370 is Add in _LimTyp and Edit in _TestDsc, so an id must never be copied between
        /// these interfaces.
        /// </summary>
        [DispId(1610809370), MethodImpl(MethodImplOptions.InternalCall)]
        void Clear();

        [DispId(1610809371), MethodImpl(MethodImplOptions.InternalCall)]
        void InitializeFlags([In] SQLFlagConstants Value);

        /// <summary>
        /// Omitting Options sends 0. The enum crosses as its int value, so a cast number outside
        /// the named flags reaches the component unchecked.
        /// </summary>
        [DispId(1610809372), MethodImpl(MethodImplOptions.InternalCall)]
        bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);

        [DispId(1610809373), MethodImpl(MethodImplOptions.InternalCall)]
        bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);

        [DispId(1610809374), MethodImpl(MethodImplOptions.InternalCall)]
        bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809375), MethodImpl(MethodImplOptions.InternalCall)]
        bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809376), MethodImpl(MethodImplOptions.InternalCall)]
        bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809377), MethodImpl(MethodImplOptions.InternalCall)]
        bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);

        /// <summary>
        /// ListToFill is marshaled as IDispatch, so the object must expose a dispatch interface. A
        /// managed object passed here gets a COM-callable wrapper for the call.
        /// </summary>
        [DispId(1610809378), MethodImpl(MethodImplOptions.InternalCall)]
        bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

        [DispId(1610809379), MethodImpl(MethodImplOptions.InternalCall)]
        void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] PartLotUse Value);

        [DispId(1610809380), MethodImpl(MethodImplOptions.InternalCall)]
        void AddRec([In, MarshalAs(UnmanagedType.Interface)] PartLotUse Value);

        /// <summary>
        /// Index crosses one way as a 32-bit value, and the managed side makes no range check.
        /// </summary>
        [DispId(1610809381), MethodImpl(MethodImplOptions.InternalCall)]
        bool GotoRec([In] int Index);

        [DispId(1610809382), MethodImpl(MethodImplOptions.InternalCall)]
        bool FirstRec();

        [DispId(1610809383), MethodImpl(MethodImplOptions.InternalCall)]
        bool NextRec();

        [DispId(1610809384), MethodImpl(MethodImplOptions.InternalCall)]
        bool PrevRec();

        [DispId(1610809385), MethodImpl(MethodImplOptions.InternalCall)]
        bool LastRec();
    }
}
