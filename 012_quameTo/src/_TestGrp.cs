/*
 * Declares a hidden dual COM interface for a TestGrp record object, with the same member set and
 * shape as the other record interfaces in this namespace. InternalCall marks each member as having
 * no managed body, so the runtime forwards the call to the COM object. Database-taking members
 * pass the database as an interface pointer, and the navigation members work with no arguments
 * beyond an index.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace quameTo;

[Guid("4286D126-AD7B-43A1-83FA-5A3CFCF5CB59")]
[TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
[ComImport]
public interface _TestGrp
{
    /// <summary>
    /// The DispIds rise by one in declaration order and are what a late-bound caller receives when
    /// it resolves a member by name. Changing one would break name-based calls even when vtable
    /// calls still work.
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

    /// <summary>
    /// Options is marked Optional, so a C# caller may leave it out, and zero, the default for int,
    /// is then passed.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809375)]
    bool Find(
        [In] [MarshalAs(UnmanagedType.Interface)] Database DB,
        [In] [Optional] int Options);

    /// <summary>
    /// ListToFill is marshalled as an IDispatch pointer, so whatever object is passed reaches the
    /// native side only through its dispatch interface.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809376)]
    bool FillList(
        [In] [MarshalAs(UnmanagedType.Interface)] Database DB,
        [In] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809377)]
    void UpdateRec(
        [In] [MarshalAs(UnmanagedType.Interface)] TestGrp Value);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809378)]
    void AddRec(
        [In] [MarshalAs(UnmanagedType.Interface)] TestGrp Value);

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
