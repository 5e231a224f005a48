/*
 * Declares a hidden dual COM interface for a UnitTyp record object, whose calls the runtime
 * forwards to the COM object through the vtable or IDispatch. Storage members take a Database
 * interface pointer and return bool, UpdateRec and AddRec take another UnitTyp object, and the
 * remaining members move among records.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace quameTo;

/// <summary>
/// FHidden keeps the interface out of type browsers, and FDual gives it both vtable and IDispatch
/// entry points. FNonExtensible means its dispatch member set is fixed, and FDispatchable marks it
/// as deriving from IDispatch.
/// </summary>
[Guid("598F180F-20E9-49CC-8CB0-E7548B67718A")]
[TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
[ComImport]
public interface _UnitTyp
{
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809368)]
    void Clear();

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809369)]
    void InitializeFlags(
        [In] SQLFlagConstants Value);

    /// <summary>
    /// Options is Optional, so C# callers may omit it and the default value of DatabaseAddConstants
    /// is passed. The bool comes from the native retval, while a failing HRESULT throws instead.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809370)]
    bool Add(
        [In] [MarshalAs(UnmanagedType.Interface)] Database DB,
        [In] [Optional] DatabaseAddConstants Options);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809371)]
    bool AddBuffer(
        [In] [MarshalAs(UnmanagedType.Interface)] Database DB,
        [In] [Optional] DatabaseAddConstants Options);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809372)]
    bool Edit([In] [MarshalAs(UnmanagedType.Interface)] Database DB);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809373)]
    bool Delete([In] [MarshalAs(UnmanagedType.Interface)] Database DB);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809374)]
    bool DeleteBuffer([In] [MarshalAs(UnmanagedType.Interface)] Database DB);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809375)]
    bool Find(
        [In] [MarshalAs(UnmanagedType.Interface)] Database DB,
        [In] [Optional] int Options);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809376)]
    bool FillList(
        [In] [MarshalAs(UnmanagedType.Interface)] Database DB,
        [In] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

    /// <summary>
    /// Value is passed as a UnitTyp interface pointer. With a void result, a failure can surface
    /// only as an exception raised from the returned HRESULT.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809377)]
    void UpdateRec([In] [MarshalAs(UnmanagedType.Interface)] UnitTyp Value);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809378)]
    void AddRec([In] [MarshalAs(UnmanagedType.Interface)] UnitTyp Value);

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
