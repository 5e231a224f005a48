/*
 * Maps a dual COM interface whose methods act on DselDiv records held by an external component.
 * The runtime supplies every method body and routes each call to the COM object. Callers reach a
 * method either through its vtable position or by its DispId through IDispatch, so both must agree
 * with the component's type library.
 */
using BelviMex.Interop.quameTo;
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    /// <summary>
    /// QueryInterface uses this Guid, so it has to equal the interface ID the component publishes.
    /// The TypeLibType flags copy the type library's attributes.
    /// </summary>
    [Guid("2117EFE6-FEE2-401C-983A-7D22131A3F2A")]
    [ComImport]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface _DselDiv
    {

        /// <summary>
        /// DispIds run consecutively from 1610809364 to 1610809379 in declaration order. Late-bound
        /// callers look methods up by these numbers, so changing one detaches the call from the
        /// component's method.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809364)]
        void Clear();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809365)]
        void InitializeFlags([In] SQLFlagConstants Value);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809366)]
        bool Add([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [Optional] DatabaseAddConstants Options);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809367)]
        bool AddBuffer([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [Optional] DatabaseAddConstants Options);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809368)]
        bool Edit([In] [MarshalAs(UnmanagedType.Interface)] Database DB);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809369)]
        bool Delete([In] [MarshalAs(UnmanagedType.Interface)] Database DB);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809370)]
        bool DeleteBuffer([In] [MarshalAs(UnmanagedType.Interface)] Database DB);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809371)]
        bool Find([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [Optional] int Options);

        /// <summary>
        /// ListToFill is declared as object but crosses as an IDispatch pointer, which the
        /// component can call late-bound.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809372)]
        bool FillList([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

        /// <summary>
        /// There is no PreserveSig, so a failing HRESULT from UpdateRec or AddRec turns into a
        /// managed exception.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809373)]
        void UpdateRec([In] [MarshalAs(UnmanagedType.Interface)] DselDiv Value);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809374)]
        void AddRec([In] [MarshalAs(UnmanagedType.Interface)] DselDiv Value);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809375)]
        bool GotoRec([In] int Index);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809376)]
        bool FirstRec();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809377)]
        bool NextRec();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809378)]
        bool PrevRec();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809379)]
        bool LastRec();
    }
}
