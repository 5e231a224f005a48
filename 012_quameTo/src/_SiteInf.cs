/*
 * Declares the COM interface that lets managed code drive an unmanaged SiteInf record object, with
 * no managed implementation behind any member. Operations against a Database, such as add, edit,
 * delete, find and list filling, return a bool. Record copy-in through UpdateRec and AddRec and
 * the index and end-to-end moves follow, in the same order as the sibling interfaces.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace quameTo;

/// <summary>
/// A ComImport interface defaults to dual binding, so each member's position fixes its vtable slot.
/// Reordering or inserting members misroutes calls.
/// </summary>
[TypeLibType(4304)]
[Guid("D343E668-ACF9-4282-8F63-0D099C2F527E")]
[ComImport]
public interface _SiteInf
{
    /// <summary>
    /// Dispatch ids step by one from here to LastRec, so each member's id is fixed by its place in
    /// this run.
    /// </summary>
    [DispId(1610809370)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    void Clear();

    [DispId(1610809371)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    void InitializeFlags([In] SQLFlagConstants Value);

    [DispId(1610809372)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    bool Add([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] DatabaseAddConstants Options);

    [DispId(1610809373)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    bool AddBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] DatabaseAddConstants Options);

    /// <summary>
    /// Edit, Delete and DeleteBuffer take only the Database, with no options argument, and report
    /// their outcome solely as a bool.
    /// </summary>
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

    /// <summary>
    /// The list argument is an untyped object marshalled as IDispatch, so the interface places no
    /// constraint on its concrete type beyond COM visibility.
    /// </summary>
    [DispId(1610809378)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    bool FillList([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

    [DispId(1610809379)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    void UpdateRec([In][MarshalAs(UnmanagedType.Interface)] SiteInf Value);

    [DispId(1610809380)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    void AddRec([In][MarshalAs(UnmanagedType.Interface)] SiteInf Value);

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

    /// <summary>
    /// LastRec closes the method set. Like every other member, it is served by the COM object
    /// rather than by managed code.
    /// </summary>
    [DispId(1610809385)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    bool LastRec();
}
