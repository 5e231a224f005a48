/*
 * Creates a COM object from .NET and forwards every extern method to it through _DispOpt or
 * DispOpt, with no logic in managed code. The class declares methods only; its DispIds start lower
 * than those of DispInfClass even though the method list looks the same.
 */
namespace BelviMex.Interop.quameTo {
  using System;
  using System.Runtime.CompilerServices;
  using System.Runtime.InteropServices;
  /// <summary>
  /// The Guid identifies the COM class that new creates; ClassInterfaceType.None keeps callers on
  /// the two implemented interfaces.
  /// </summary>
  [ClassInterface(ClassInterfaceType.None)]
  [Guid("68E333D9-7E01-42C2-82A2-DC560F90F076")]
  [TypeLibType(TypeLibTypeFlags.FCanCreate)]
  [ComImport()]
  public class DispOptClass : _DispOpt, DispOpt {
    /// <summary>
    /// Each DispId must match this class's own type library entry, because IDispatch callers use
    /// the number. A failing HRESULT is raised as an exception, not returned as false.
    /// </summary>
    [DispId(1610809368)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern void Clear();
    [DispId(1610809369)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
    /// <summary>
    /// A caller that omits Options sends the zero DatabaseAddConstants value.
    /// </summary>
    [DispId(1610809370)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional()] DatabaseAddConstants Options);
    [DispId(1610809371)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional()] DatabaseAddConstants Options);
    [DispId(1610809372)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
    [DispId(1610809373)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
    [DispId(1610809374)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
    /// <summary>
    /// Omitting Options sends 0.
    /// </summary>
    [DispId(1610809375)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional()] int Options);
    /// <summary>
    /// ListToFill is marshalled as an IDispatch pointer, so a managed list reaches COM through a
    /// callable wrapper.
    /// </summary>
    [DispId(1610809376)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
    /// <summary>
    /// The argument is a DispOpt interface pointer, so another instance of this class can be
    /// passed.
    /// </summary>
    [DispId(1610809377)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] DispOpt Value);
    [DispId(1610809378)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] DispOpt Value);
    [DispId(1610809379)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern bool GotoRec([In] int Index);
    [DispId(1610809380)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern bool FirstRec();
    [DispId(1610809381)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern bool NextRec();
    [DispId(1610809382)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern bool PrevRec();
    [DispId(1610809383)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern bool LastRec();
  }
}
