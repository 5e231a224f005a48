/*
 * Binds managed callers to a COM-imported dual interface on an external component. Calls pass
 * through the runtime's COM layer, and the sixteen members carry DispIds 1610809362 to 1610809377
 * for late-bound callers.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace quameTo
{
  [Guid("72178A54-03AB-4CF9-BDD7-6AA2AFB9F003")]
  [ComImport]
  [TypeLibType(4304)]
  public interface _CtrlSgrp
  {
    /// <summary>
    /// InternalCall marks the body as supplied by the runtime, so there is no managed code to
    /// change, and each call goes straight to the native object.
    /// </summary>
    [DispId(1610809362)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    void Clear();

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809363)]
    void InitializeFlags([In] SQLFlagConstants Value);

    /// <summary>
    /// DB goes over as an interface pointer, and with In alone nothing the component does to the
    /// argument is marshaled back to the caller.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809364)]
    bool Add([MarshalAs(UnmanagedType.Interface), In] Database DB, [In] DatabaseAddConstants Options = DatabaseAddConstants.databaseAddConstantsDefault);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809365)]
    bool AddBuffer([MarshalAs(UnmanagedType.Interface), In] Database DB, [In] DatabaseAddConstants Options = DatabaseAddConstants.databaseAddConstantsDefault);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809366)]
    bool Edit([MarshalAs(UnmanagedType.Interface), In] Database DB);

    [DispId(1610809367)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool Delete([In] [MarshalAs(UnmanagedType.Interface)] Database DB);

    /// <summary>
    /// This DispId is also used by a member of another interface here, which is harmless because
    /// DispIds only need to be unique within one interface.
    /// </summary>
    [DispId(1610809368)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool DeleteBuffer([MarshalAs(UnmanagedType.Interface), In] Database DB);

    [DispId(1610809369)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool Find([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] int Options = 0);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809370)]
    bool FillList([MarshalAs(UnmanagedType.Interface), In] Database DB, [In] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

    [DispId(1610809371)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    void UpdateRec([MarshalAs(UnmanagedType.Interface), In] CtrlSgrp Value);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809372)]
    void AddRec([MarshalAs(UnmanagedType.Interface), In] CtrlSgrp Value);

    /// <summary>
    /// Index is passed by value as a 32-bit integer.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809373)]
    bool GotoRec([In] int Index);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809374)]
    bool FirstRec();

    [DispId(1610809375)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool NextRec();

    [DispId(1610809376)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool PrevRec();

    [DispId(1610809377)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool LastRec();
  }
}
