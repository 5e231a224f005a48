/*
 * Gives managed code a COM view of an unmanaged record object: clearing, flag setup, database add,
 * edit, delete, find and list filling, copying in a ShftDat, and index or first, next, previous
 * and last moves. Every member is implemented by the COM object behind the runtime-callable
 * wrapper. Database-taking members return a bool as their only outcome signal.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace quameTo;

/// <summary>
/// Member order is binding. As a dual ComImport interface, each declaration takes the next vtable
/// slot, so a moved or added member silently shifts every later call.
/// </summary>
[TypeLibType(4304)]
[Guid("A9FA8097-810F-4D10-AE07-B8A84B22ED49")]
[ComImport]
public interface _ShftDat
{
    /// <summary>
    /// Dispatch ids here run consecutively up to LastRec. They overlap the numeric range used by
    /// the other record interfaces but belong to different names.
    /// </summary>
    [DispId(1610809370)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    void Clear();

    [DispId(1610809371)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    void InitializeFlags([In] SQLFlagConstants Value);

    /// <summary>
    /// Options is marked Optional so COM and late-bound callers may leave it out. Find's Options,
    /// by contrast, is a plain int rather than DatabaseAddConstants.
    /// </summary>
    [DispId(1610809372)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    bool Add([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] DatabaseAddConstants Options);

    [DispId(1610809373)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    bool AddBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] DatabaseAddConstants Options);

    [DispId(1610809374)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    bool Edit([In][MarshalAs(UnmanagedType.Interface)] Database DB);

    [DispId(1610809375)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    bool Delete([In][MarshalAs(UnmanagedType.Interface)] Database DB);

    [DispId(1610809376)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    bool DeleteBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB);

    [DispId(1610809377)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    bool Find([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] int Options);

    [DispId(1610809378)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    bool FillList([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

    [DispId(1610809379)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    void UpdateRec([In][MarshalAs(UnmanagedType.Interface)] ShftDat Value);

    [DispId(1610809380)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    void AddRec([In][MarshalAs(UnmanagedType.Interface)] ShftDat Value);

    /// <summary>
    /// GotoRec takes a plain int index. The interface sets no range for it, so how an out-of-range
    /// index is handled rests with the COM object.
    /// </summary>
    [DispId(1610809381)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    bool GotoRec([In] int Index);

    [DispId(1610809382)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    bool FirstRec();

    [DispId(1610809383)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    bool NextRec();

    [DispId(1610809384)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    bool PrevRec();

    [DispId(1610809385)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    bool LastRec();
}
