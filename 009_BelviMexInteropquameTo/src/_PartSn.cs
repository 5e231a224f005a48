/*
 * Describes the dual COM interface of a part serial-number record object. Its field set is
 * narrower than the other part interfaces: it has no Abbr, Text or Fctr, and it adds Sn and Flag
 * fields. Field properties pair with SQLFlagConstants flags. Data calls take a Database and return
 * a bool, and navigation calls move between records. Every method is InternalCall.
 */
namespace BelviMex.Interop.quameTo
{
  using System;
  using System.Runtime.CompilerServices;
  using System.Runtime.InteropServices;

  /// <summary>
  /// ComImport and the GUID bind this interface to the COM server's definition. It is dual and
  /// hidden.
  /// </summary>
  [Guid("89E9D36E-E09D-4B0B-946A-2A09765988AA")]
  [ComImport]
  [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
  public interface _PartSn
  {
    /// <summary>
    /// Vtable slots follow declaration order, so the sequence must not change. The method DispIds
    /// run from 1610809366 here to 1610809381 at LastRec.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809366)]
    void Clear();

    [DispId(1610809367)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    void InitializeFlags([In] SQLFlagConstants Value);

    /// <summary>
    /// C# callers may omit Options.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809368)]
    bool Add([MarshalAs(UnmanagedType.Interface), In] Database DB, [In, Optional] DatabaseAddConstants Options);

    [DispId(1610809369)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809370)]
    bool Edit([MarshalAs(UnmanagedType.Interface), In] Database DB);

    [DispId(1610809371)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool Delete([MarshalAs(UnmanagedType.Interface), In] Database DB);

    [DispId(1610809372)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809373)]
    bool Find([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional, In] int Options);

    [DispId(1610809374)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool FillList([MarshalAs(UnmanagedType.Interface), In] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

    /// <summary>
    /// UpdateRec and AddRec take a PartSn object instead of a Database.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809375)]
    void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] PartSn Value);

    [DispId(1610809376)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    void AddRec([MarshalAs(UnmanagedType.Interface), In] PartSn Value);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809377)]
    bool GotoRec([In] int Index);

    [DispId(1610809378)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool FirstRec();

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809379)]
    bool NextRec();

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809380)]
    bool PrevRec();

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809381)]
    bool LastRec();

    // Record fields with their SQL flags, and the other members the VB callers use;
    // DispIds where the VB copies give them.
    int Buffer { get; set; }
    /// <summary>
    /// CountRec and Buffer have no Flag partner. CountRec returns a VARIANT as object.
    /// </summary>
    [DispId(1745027072)]
    object CountRec { [return: MarshalAs(UnmanagedType.Struct)] get; }
    DateTime Crtm { get; set; }
    SQLFlagConstants CrtmFlag { get; set; }
    int Dsbl { get; set; }
    SQLFlagConstants DsblFlag { get; set; }
    DateTime Edtm { get; set; }
    SQLFlagConstants EdtmFlag { get; set; }
    /// <summary>
    /// The int field named Flag has its own SQLFlagConstants partner, FlagFlag, in the same way as
    /// every other field property.
    /// </summary>
    int Flag { get; set; }
    SQLFlagConstants FlagFlag { get; set; }
    string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
    SQLFlagConstants NameFlag { get; set; }
    int Part { get; set; }
    SQLFlagConstants PartFlag { get; set; }
    int Rfc { get; set; }
    SQLFlagConstants RfcFlag { get; set; }
    int Sn { get; set; }
    SQLFlagConstants SnFlag { get; set; }
    DateTime Trtm { get; set; }
    SQLFlagConstants TrtmFlag { get; set; }
    int User { get; set; }
    SQLFlagConstants UserFlag { get; set; }
  }
}
