/*
 * Defines a COM-imported dual interface in the BelviMex.Interop.quameTo namespace, so Database,
 * SQLFlagConstants and DashInf resolve first in that namespace. Each call is routed by the runtime
 * to the component's vtable, or by DispId from 1610809372 to 1610809387 when late bound. The
 * component does the work, and managed code sees only the bool results and any exceptions.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
  /// <summary>
  /// Changing the Guid or the 4304 flags breaks the match with the registered interface, and a cast
  /// from a component object then fails.
  /// </summary>
  [Guid("3411F65C-0448-413A-9C93-073C6F41A502")]
  [ComImport]
  [TypeLibType(4304)]
  public interface _DashInf
  {
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809372)]
    void Clear();

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809373)]
    void InitializeFlags([In] SQLFlagConstants Value);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809374)]
    bool Add([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] DatabaseAddConstants Options = DatabaseAddConstants.databaseAddConstantsDefault);

    [DispId(1610809375)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool AddBuffer([MarshalAs(UnmanagedType.Interface), In] Database DB, [In] DatabaseAddConstants Options = DatabaseAddConstants.databaseAddConstantsDefault);

    [DispId(1610809376)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool Edit([MarshalAs(UnmanagedType.Interface), In] Database DB);

    [DispId(1610809377)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool Delete([In] [MarshalAs(UnmanagedType.Interface)] Database DB);

    [DispId(1610809378)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool DeleteBuffer([MarshalAs(UnmanagedType.Interface), In] Database DB);

    [DispId(1610809379)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool Find([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] int Options = 0);

    [DispId(1610809380)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool FillList([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

    /// <summary>
    /// UpdateRec and AddRec return nothing, so a failure reaches the caller only as an exception
    /// raised from the HRESULT.
    /// </summary>
    [DispId(1610809381)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    void UpdateRec([MarshalAs(UnmanagedType.Interface), In] DashInf Value);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809382)]
    void AddRec([MarshalAs(UnmanagedType.Interface), In] DashInf Value);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809383)]
    bool GotoRec([In] int Index);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809384)]
    bool FirstRec();

    [DispId(1610809385)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool NextRec();

    [DispId(1610809386)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool PrevRec();

    /// <summary>
    /// LastRec occupies the final slot, and the declaration order above it must match the
    /// component's vtable.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809387)]
    bool LastRec();
  }
}
