/*
 * Declares a dual COM interface with the same sixteen methods, order and marshaling as
 * _PartLotUse, except that UpdateRec and AddRec take a TestDsc. Its ids start four lower, at
 * 1610809366, so a given id names a different member here than there.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    // No copy of the type library holds this interface's ID; the Guid is made up.
    [ComImport]
    [Guid("A145B282-70D6-59C6-A6B8-FC1C45B173C2")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface _TestDsc
    {
        /// <summary>
        /// Early-bound calls use slot order, so the member order must match the component's
        /// interface exactly. The ids run from 1610809366 for Clear to 1610809381 for LastRec.
        /// </summary>
        [DispId(1610809366)]
        void Clear();

        [DispId(1610809367)]
        void InitializeFlags([In()] BelviMex.Interop.quameTo.SQLFlagConstants Value);

        [DispId(1610809368)]
        bool Add([In()][MarshalAs(UnmanagedType.Interface)] BelviMex.Interop.quameTo.Database DB, [Optional()][In()] BelviMex.Interop.quameTo.DatabaseAddConstants Options);

        [DispId(1610809369)]
        bool AddBuffer([In()][MarshalAs(UnmanagedType.Interface)] BelviMex.Interop.quameTo.Database DB, [Optional()][In()] BelviMex.Interop.quameTo.DatabaseAddConstants Options);

        [DispId(1610809370)]
        bool Edit([In()][MarshalAs(UnmanagedType.Interface)] BelviMex.Interop.quameTo.Database DB);

        [DispId(1610809371)]
        bool Delete([In()][MarshalAs(UnmanagedType.Interface)] BelviMex.Interop.quameTo.Database DB);

        [DispId(1610809372)]
        bool DeleteBuffer([In()][MarshalAs(UnmanagedType.Interface)] BelviMex.Interop.quameTo.Database DB);

        /// <summary>
        /// Options is a plain int here, unlike the enum in Add. Omitting it passes 0, and any
        /// number is accepted on the managed side.
        /// </summary>
        [DispId(1610809373)]
        bool Find([In()][MarshalAs(UnmanagedType.Interface)] BelviMex.Interop.quameTo.Database DB, [Optional()][In()] int Options);

        [DispId(1610809374)]
        bool FillList([In()][MarshalAs(UnmanagedType.Interface)] BelviMex.Interop.quameTo.Database DB, [In()][MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

        [DispId(1610809375)]
        void UpdateRec([In()][MarshalAs(UnmanagedType.Interface)] BelviMex.Interop.quameTo.TestDsc Value);

        [DispId(1610809376)]
        void AddRec([In()][MarshalAs(UnmanagedType.Interface)] BelviMex.Interop.quameTo.TestDsc Value);

        [DispId(1610809377)]
        bool GotoRec([In()] int Index);

        [DispId(1610809378)]
        bool FirstRec();

        [DispId(1610809379)]
        bool NextRec();

        [DispId(1610809380)]
        bool PrevRec();

        /// <summary>
        /// The navigation calls return bool. A component error comes back as a COMException, not as
        /// false.
        /// </summary>
        [DispId(1610809381)]
        bool LastRec();
    }
}
