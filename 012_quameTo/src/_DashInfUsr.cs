/*
 * Presents an external component's dual COM interface to managed code in the
 * BelviMex.Interop.quameTo namespace, with DispIds 1610809370 through 1610809385 for late-bound
 * calls. Its members mirror the other record interfaces, except that UpdateRec and AddRec take a
 * DashInfUsr object, and every result or failure comes from the native side.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
  /// <summary>
  /// ComImport with this Guid and the 4304 flags (Dispatchable, NonExtensible, Dual, Hidden) ties
  /// the interface to the component's IID, so the runtime never provides an implementation of its
  /// own.
  /// </summary>
  [ComImport]
  [Guid("BBAF69CB-C0EA-432E-8F79-C024E2745722")]
  [TypeLibType(4304)]
  public interface _DashInfUsr
  {
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809370)]
    void Clear();

    [DispId(1610809371)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    void InitializeFlags([In] SQLFlagConstants Value);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809372)]
    bool Add([MarshalAs(UnmanagedType.Interface), In] Database DB, [In] DatabaseAddConstants Options = DatabaseAddConstants.databaseAddConstantsDefault);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809373)]
    bool AddBuffer([MarshalAs(UnmanagedType.Interface), In] Database DB, [In] DatabaseAddConstants Options = DatabaseAddConstants.databaseAddConstantsDefault);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809374)]
    bool Edit([MarshalAs(UnmanagedType.Interface), In] Database DB);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809375)]
    bool Delete([In] [MarshalAs(UnmanagedType.Interface)] Database DB);

    [DispId(1610809376)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool DeleteBuffer([In] [MarshalAs(UnmanagedType.Interface)] Database DB);

    /// <summary>
    /// Options defaults to 0 only for C# callers that omit it, because the value is written into
    /// each calling site at compile time.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809377)]
    bool Find([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] int Options = 0);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809378)]
    bool FillList([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

    [DispId(1610809379)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    void UpdateRec([MarshalAs(UnmanagedType.Interface), In] DashInfUsr Value);

    /// <summary>
    /// Value is marshaled In as an interface pointer, so the component receives a reference to the
    /// DashInfUsr object and not a copy of its data.
    /// </summary>
    [DispId(1610809380)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    void AddRec([In] [MarshalAs(UnmanagedType.Interface)] DashInfUsr Value);

    [DispId(1610809381)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool GotoRec([In] int Index);

    [DispId(1610809382)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool FirstRec();

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809383)]
    bool NextRec();

    [DispId(1610809384)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool PrevRec();

    [DispId(1610809385)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool LastRec();
  }
}
