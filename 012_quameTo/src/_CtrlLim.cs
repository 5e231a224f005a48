/*
 * Imports a dual COM interface whose sixteen members the runtime forwards to an external
 * component. Its layout matches the other record interfaces here, and its DispIds run in step from
 * 1610809384 to 1610809399.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace quameTo
{
  /// <summary>
  /// The Guid must equal the IID the component implements, or casting a component object to this
  /// interface throws InvalidCastException.
  /// </summary>
  [Guid("511E845C-74F1-4C63-AEA6-D1C147D14959")]
  [ComImport]
  [TypeLibType(4304)]
  public interface _CtrlLim
  {
    [DispId(1610809384)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    void Clear();

    [DispId(1610809385)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    void InitializeFlags([In] SQLFlagConstants Value);

    /// <summary>
    /// The default for Options is compiled into each C# call site, so changing it here leaves
    /// callers built earlier passing the old value.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809386)]
    bool Add([MarshalAs(UnmanagedType.Interface), In] Database DB, [In] DatabaseAddConstants Options = DatabaseAddConstants.databaseAddConstantsDefault);

    [DispId(1610809387)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool AddBuffer([MarshalAs(UnmanagedType.Interface), In] Database DB, [In] DatabaseAddConstants Options = DatabaseAddConstants.databaseAddConstantsDefault);

    [DispId(1610809388)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool Edit([MarshalAs(UnmanagedType.Interface), In] Database DB);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809389)]
    bool Delete([MarshalAs(UnmanagedType.Interface), In] Database DB);

    [DispId(1610809390)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool DeleteBuffer([In] [MarshalAs(UnmanagedType.Interface)] Database DB);

    [DispId(1610809391)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool Find([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] int Options = 0);

    /// <summary>
    /// ListToFill crosses as an IDispatch pointer, so the component reaches it only by late
    /// binding, and a managed object passed here is wrapped to expose IDispatch.
    /// </summary>
    [DispId(1610809392)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool FillList([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809393)]
    void UpdateRec([MarshalAs(UnmanagedType.Interface), In] CtrlLim Value);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809394)]
    void AddRec([MarshalAs(UnmanagedType.Interface), In] CtrlLim Value);

    [DispId(1610809395)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool GotoRec([In] int Index);

    [DispId(1610809396)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool FirstRec();

    [DispId(1610809397)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool NextRec();

    [DispId(1610809398)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool PrevRec();

    /// <summary>
    /// New members belong after LastRec, because any insertion earlier shifts the vtable slots of
    /// all members below it.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809399)]
    bool LastRec();
  }
}
