namespace BelviMex.Interop.quameTo {
  using System;
  using System.Runtime.CompilerServices;
  using System.Runtime.InteropServices;
  /// <summary>
  /// Runtime-callable wrapper for the COM class with this GUID. All members are forwarded to COM,
  /// so the signatures and DispIds must match the type library and not be edited by hand.
  /// </summary>
  [ClassInterface(ClassInterfaceType.None)]
  [Guid("25B768FB-AEBB-4291-98ED-2678E4A4E6FA")]
  [TypeLibType(TypeLibTypeFlags.FCanCreate)]
  [ComImport()]
  public class DescDatClass : _DescDat, DescDat {
    /// <summary>
    /// These DispIds belong to _DescDat. They happen to match DeptInfClass but differ from
    /// DescGrpClass, so they must not be copied across classes.
    /// </summary>
    [DispId(1610809370)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern void Clear();
    [DispId(1610809371)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
    [DispId(1610809372)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional()] DatabaseAddConstants Options);
    [DispId(1610809373)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional()] DatabaseAddConstants Options);
    [DispId(1610809374)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
    [DispId(1610809375)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
    [DispId(1610809376)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
    [DispId(1610809377)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional()] int Options);
    [DispId(1610809378)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
    [DispId(1610809379)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] DescDat Value);
    [DispId(1610809380)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] DescDat Value);
    /// <summary>
    /// Navigation reports success as a bool, so check it before using the current record.
    /// </summary>
    [DispId(1610809381)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern bool GotoRec([In] int Index);
    [DispId(1610809382)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern bool FirstRec();
    [DispId(1610809383)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern bool NextRec();
    [DispId(1610809384)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern bool PrevRec();
    [DispId(1610809385)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern bool LastRec();
  }
}
