/*
 * Declares a hidden dual COM interface for a WidgetInf record object, in the same layout as the
 * other record interfaces here. The runtime forwards each InternalCall member to the COM object.
 * Database members receive the database as an interface pointer, and the navigation members report
 * their outcome as bool through the HRESULT retval.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace quameTo;

/// <summary>
/// QueryInterface uses this Guid to obtain the interface from a COM object. Under ComImport, member
/// order decides vtable slots, so members must keep their order and no member may be inserted
/// between others.
/// </summary>
[Guid("EC17A670-5F13-4CA5-BFCD-042897171139")]
[TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
[ComImport]
public interface _WidgetInf
{
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809376)]
    void Clear();

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809377)]
    void InitializeFlags(
        [In] SQLFlagConstants Value);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809378)]
    bool Add(
        [In] [MarshalAs(UnmanagedType.Interface)] Database DB,
        [In] [Optional] DatabaseAddConstants Options);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809379)]
    bool AddBuffer(
        [In] [MarshalAs(UnmanagedType.Interface)] Database DB,
        [In] [Optional] DatabaseAddConstants Options);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809380)]
    bool Edit([In] [MarshalAs(UnmanagedType.Interface)] Database DB);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809381)]
    bool Delete([In] [MarshalAs(UnmanagedType.Interface)] Database DB);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809382)]
    bool DeleteBuffer([In] [MarshalAs(UnmanagedType.Interface)] Database DB);

    /// <summary>
    /// Options is an Optional int, so it becomes zero when a C# caller omits it. A failing HRESULT
    /// throws instead of returning false.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809383)]
    bool Find(
        [In] [MarshalAs(UnmanagedType.Interface)] Database DB,
        [In] [Optional] int Options);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809384)]
    bool FillList(
        [In] [MarshalAs(UnmanagedType.Interface)] Database DB,
        [In] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809385)]
    void UpdateRec(
        [In] [MarshalAs(UnmanagedType.Interface)] WidgetInf Value);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809386)]
    void AddRec([In] [MarshalAs(UnmanagedType.Interface)] WidgetInf Value);

    /// <summary>
    /// Index is passed by value as a 32-bit int. The bool result is the native method's retval, and
    /// errors reported as HRESULTs throw rather than yield false.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809387)]
    bool GotoRec([In] int Index);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809388)]
    bool FirstRec();

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809389)]
    bool NextRec();

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809390)]
    bool PrevRec();

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809391)]
    bool LastRec();
}
