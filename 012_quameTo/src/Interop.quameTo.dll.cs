/*
 * Declares a COM interface through which managed code calls an external component, either through
 * the vtable or late-bound through the DispIds. Its sixteen members take a Database, a flag value
 * or a CoInf object and return only a bool or nothing, so any record state stays on the native
 * side.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace quameTo
{
  /// <summary>
  /// TypeLibType 4304 is 4096 + 128 + 64 + 16, the Dispatchable, NonExtensible, Dual and Hidden
  /// flags. Under ComImport, vtable slots follow declaration order, so moving or removing a member
  /// makes every later call reach the wrong native method.
  /// </summary>
  [Guid("055795C4-C861-48F6-ADBA-82423BAA5399")]
  [ComImport]
  [TypeLibType(4304)]
  public interface _CoInf
  {
    [DispId(1610809368)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    void Clear();

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809369)]
    void InitializeFlags([In] SQLFlagConstants Value);

    /// <summary>
    /// With no PreserveSig, a failing HRESULT surfaces as an exception, and the bool is the hidden
    /// retval, marshaled by default as a VARIANT_BOOL.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809370)]
    bool Add([MarshalAs(UnmanagedType.Interface), In] Database DB, [In] DatabaseAddConstants Options = DatabaseAddConstants.databaseAddConstantsDefault);

    [DispId(1610809371)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool AddBuffer([MarshalAs(UnmanagedType.Interface), In] Database DB, [In] DatabaseAddConstants Options = DatabaseAddConstants.databaseAddConstantsDefault);

    [DispId(1610809372)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool Edit([MarshalAs(UnmanagedType.Interface), In] Database DB);

    [DispId(1610809373)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool Delete([In] [MarshalAs(UnmanagedType.Interface)] Database DB);

    [DispId(1610809374)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool DeleteBuffer([In] [MarshalAs(UnmanagedType.Interface)] Database DB);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809375)]
    bool Find([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] int Options = 0);

    [DispId(1610809376)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool FillList([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

    [DispId(1610809377)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    void UpdateRec([MarshalAs(UnmanagedType.Interface), In] CoInf Value);

    [DispId(1610809378)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    void AddRec([MarshalAs(UnmanagedType.Interface), In] CoInf Value);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809379)]
    bool GotoRec([In] int Index);

    [DispId(1610809380)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool FirstRec();

    [DispId(1610809381)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool NextRec();

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809382)]
    bool PrevRec();

    [DispId(1610809383)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool LastRec();
  }
}
