/*
 * Declares a dual COM interface over DselInf records kept by an external component, covering add,
 * edit, delete, find, list filling and moving through records. The runtime forwards each bodiless
 * member to the COM object, by vtable position when early-bound or by DispId through IDispatch.
 * The DispIds here run consecutively from 1610809370 to 1610809385.
 */
using BelviMex.Interop.quameTo;
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    /// <summary>
    /// QueryInterface uses this Guid, so it must equal the component's interface ID. The flags copy
    /// its type-library attributes.
    /// </summary>
    [Guid("04BE7FD2-77E8-49B7-AEDE-B7762A61AC33")]
    [ComImport]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface _DselInf
    {

        /// <summary>
        /// The DispIds start at 1610809370 and rise by one per member. Late-bound callers depend on
        /// these exact numbers.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809370)]
        void Clear();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809371)]
        void InitializeFlags([In] SQLFlagConstants Value);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809372)]
        bool Add([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [Optional] DatabaseAddConstants Options);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809373)]
        bool AddBuffer([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [Optional] DatabaseAddConstants Options);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809374)]
        bool Edit([In] [MarshalAs(UnmanagedType.Interface)] Database DB);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809375)]
        bool Delete([In] [MarshalAs(UnmanagedType.Interface)] Database DB);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809376)]
        bool DeleteBuffer([In] [MarshalAs(UnmanagedType.Interface)] Database DB);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809377)]
        bool Find([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [Optional] int Options);

        /// <summary>
        /// The list object is marshaled as an IDispatch pointer, and DB as an interface pointer.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809378)]
        bool FillList([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809379)]
        void UpdateRec([In] [MarshalAs(UnmanagedType.Interface)] DselInf Value);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809380)]
        void AddRec([In] [MarshalAs(UnmanagedType.Interface)] DselInf Value);

        /// <summary>
        /// The managed side does no range check on Index, so any integer reaches the component.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809381)]
        bool GotoRec([In] int Index);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809382)]
        bool FirstRec();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809383)]
        bool NextRec();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809384)]
        bool PrevRec();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809385)]
        bool LastRec();
    }
}
