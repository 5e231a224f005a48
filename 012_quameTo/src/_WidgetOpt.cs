/*
 * Declares a hidden dual COM interface for a WidgetOpt record object, where every member is an
 * InternalCall forwarded by the runtime to the COM object through the vtable or IDispatch.
 * Database members receive an interface pointer, UpdateRec and AddRec receive a WidgetOpt object,
 * and the rest move among records.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace quameTo;

[Guid("FD563332-1D13-4172-8C57-0490D78B7F3C")]
[TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
[ComImport]
public interface _WidgetOpt
{
    /// <summary>
    /// Each DispId identifies its member for late-bound IDispatch calls. The ids here run
    /// consecutively in declaration order, and they must agree with the object's type library.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809368)]
    void Clear();

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809369)]
    void InitializeFlags(
        [In] SQLFlagConstants Value);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809370)]
    bool Add(
        [In] [MarshalAs(UnmanagedType.Interface)] Database DB,
        [In] [Optional] DatabaseAddConstants Options);

    /// <summary>
    /// DB is marshalled as UnmanagedType.Interface, so the native side receives the Database's own
    /// interface pointer rather than its IDispatch.
    /// </summary>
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

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809377)]
    void UpdateRec(
        [In] [MarshalAs(UnmanagedType.Interface)] WidgetOpt Value);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809378)]
    void AddRec([In] [MarshalAs(UnmanagedType.Interface)] WidgetOpt Value);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809379)]
    bool GotoRec([In] int Index);

    /// <summary>
    /// The navigation members take no arguments and return the native retval as bool. Without
    /// PreserveSig, a failing HRESULT raises an exception instead.
    /// </summary>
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
