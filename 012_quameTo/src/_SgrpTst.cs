/*
 * Exposes an unmanaged component's record operations to managed code through a COM interface whose
 * methods have no managed body; the runtime-callable wrapper forwards each call to the COM object.
 * Members that take a Database receive it as an interface pointer and return a bool. UpdateRec and
 * AddRec take a SgrpTst object instead. GotoRec and the four parameterless bool methods at the end
 * take no database.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace quameTo;

/// <summary>
/// Without an InterfaceType attribute, a ComImport interface is bound as dual, so its members map
/// to vtable slots in declaration order. Inserting, removing or reordering a member here would make
/// calls land on the wrong native method.
/// </summary>
[TypeLibType(4304)]
[Guid("62C9C7AC-566F-40B7-AD9E-67C643CA2FAB")]
[ComImport]
public interface _SgrpTst
{
    /// <summary>
    /// Dispatch ids rise by one per member from Clear to LastRec. The same method names carry
    /// different ids in the sibling interfaces, so late-bound ids can't be shared across them.
    /// </summary>
    [DispId(1610809374)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    void Clear();

    [DispId(1610809375)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    void InitializeFlags([In] SQLFlagConstants Value);

    [DispId(1610809376)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    bool Add([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] DatabaseAddConstants Options);

    [DispId(1610809377)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    bool AddBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] DatabaseAddConstants Options);

    [DispId(1610809378)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    bool Edit([In][MarshalAs(UnmanagedType.Interface)] Database DB);

    [DispId(1610809379)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    bool Delete([In][MarshalAs(UnmanagedType.Interface)] Database DB);

    [DispId(1610809380)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    bool DeleteBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB);

    [DispId(1610809381)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    bool Find([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] int Options);

    /// <summary>
    /// ListToFill is typed only as object and marshalled as IDispatch, so whatever is passed must
    /// be something COM can reach through that interface.
    /// </summary>
    [DispId(1610809382)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    bool FillList([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

    [DispId(1610809383)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    void UpdateRec([In][MarshalAs(UnmanagedType.Interface)] SgrpTst Value);

    [DispId(1610809384)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    void AddRec([In][MarshalAs(UnmanagedType.Interface)] SgrpTst Value);

    [DispId(1610809385)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    bool GotoRec([In] int Index);

    [DispId(1610809386)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    bool FirstRec();

    [DispId(1610809387)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    bool NextRec();

    [DispId(1610809388)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    bool PrevRec();

    [DispId(1610809389)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    bool LastRec();
}
