/*
 * Declares a COM interface for an unmanaged ShftGrp record object, with the same operation set as
 * the other record interfaces but its own dispatch ids and ShftGrp-typed record arguments. Calls
 * pass through the runtime-callable wrapper. Most members that touch a Database report success as
 * a bool, while Clear, InitializeFlags, UpdateRec and AddRec return nothing.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace quameTo;

/// <summary>
/// The interface is treated as dual by default, so vtable order equals declaration order. Editing
/// the member order breaks binding to the native object.
/// </summary>
[TypeLibType(4304)]
[Guid("D7CF2842-76CF-4679-9C12-D9209987FBB4")]
[ComImport]
public interface _ShftGrp
{
    /// <summary>
    /// Dispatch ids begin here and increase by one per member through LastRec, with no gaps.
    /// </summary>
    [DispId(1610809368)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    void Clear();

    /// <summary>
    /// InitializeFlags takes one SQLFlagConstants value and returns nothing, so the caller gets no
    /// success signal from it, unlike the Database-taking members.
    /// </summary>
    [DispId(1610809369)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    void InitializeFlags([In] SQLFlagConstants Value);

    [DispId(1610809370)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    bool Add([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] DatabaseAddConstants Options);

    [DispId(1610809371)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    bool AddBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] DatabaseAddConstants Options);

    [DispId(1610809372)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    bool Edit([In][MarshalAs(UnmanagedType.Interface)] Database DB);

    [DispId(1610809373)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    bool Delete([In][MarshalAs(UnmanagedType.Interface)] Database DB);

    [DispId(1610809374)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    bool DeleteBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB);

    [DispId(1610809375)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    bool Find([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] int Options);

    [DispId(1610809376)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    bool FillList([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

    /// <summary>
    /// UpdateRec and AddRec receive a ShftGrp marshalled as a COM interface pointer. A managed
    /// caller must therefore pass an object that can be marshalled that way.
    /// </summary>
    [DispId(1610809377)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    void UpdateRec([In][MarshalAs(UnmanagedType.Interface)] ShftGrp Value);

    [DispId(1610809378)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    void AddRec([In][MarshalAs(UnmanagedType.Interface)] ShftGrp Value);

    [DispId(1610809379)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    bool GotoRec([In] int Index);

    [DispId(1610809380)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    bool FirstRec();

    [DispId(1610809381)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    bool NextRec();

    [DispId(1610809382)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    bool PrevRec();

    /// <summary>
    /// LastRec is the final member and holds the last vtable slot. Anything new added to the
    /// interface would have to follow it.
    /// </summary>
    [DispId(1610809383)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    bool LastRec();
}
