/*
 * Declares a hidden dual COM interface for a TestDat record object, with every method body living
 * in the COM object. Calls from early-bound code go through the vtable, and late-bound callers
 * reach the same methods through IDispatch using each member's DispId. Storage calls take a
 * Database interface pointer, while GotoRec, FirstRec, NextRec, PrevRec and LastRec take no
 * database and return a bool from the native side.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace quameTo;

/// <summary>
/// The Guid is the interface ID requested through QueryInterface. Because of ComImport, the order
/// of members below fixes their vtable slots, so reordering or inserting a member would send every
/// later call to the wrong native method.
/// </summary>
[Guid("314C7AF2-3C40-4022-9B46-9E4F32D1D668")]
[TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
[ComImport]
public interface _TestDat
{
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809378)]
    void Clear();

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809379)]
    void InitializeFlags(
        [In] SQLFlagConstants Value);

    /// <summary>
    /// PreserveSig is not set, so the native method returns an HRESULT and this bool is its retval.
    /// A failing HRESULT is thrown as an exception rather than turned into false.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809380)]
    bool Add(
        [In] [MarshalAs(UnmanagedType.Interface)] Database DB,
        [In] [Optional] DatabaseAddConstants Options);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809381)]
    bool AddBuffer(
        [In] [MarshalAs(UnmanagedType.Interface)] Database DB,
        [In] [Optional] DatabaseAddConstants Options);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809382)]
    bool Edit([In] [MarshalAs(UnmanagedType.Interface)] Database DB);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809383)]
    bool Delete([In] [MarshalAs(UnmanagedType.Interface)] Database DB);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809384)]
    bool DeleteBuffer([In] [MarshalAs(UnmanagedType.Interface)] Database DB);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809385)]
    bool Find(
        [In] [MarshalAs(UnmanagedType.Interface)] Database DB,
        [In] [Optional] int Options);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809386)]
    bool FillList(
        [In] [MarshalAs(UnmanagedType.Interface)] Database DB,
        [In] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809387)]
    void UpdateRec([In] [MarshalAs(UnmanagedType.Interface)] TestDat Value);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809388)]
    void AddRec([In] [MarshalAs(UnmanagedType.Interface)] TestDat Value);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809389)]
    bool GotoRec([In] int Index);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809390)]
    bool FirstRec();

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809391)]
    bool NextRec();

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809392)]
    bool PrevRec();

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809393)]
    bool LastRec();
}
