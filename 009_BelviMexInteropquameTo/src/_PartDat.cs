/*
 * Declares the managed side of a dual COM interface for a part-data record object, which has three
 * groups of members. The record fields are properties, and each is paired with a SQLFlagConstants
 * flag property. Add, Edit, Delete, Find and FillList each take a Database interface and report
 * success as a bool. FirstRec, NextRec, PrevRec, LastRec and GotoRec move between records. Every
 * method is InternalCall, so the runtime forwards each call to the COM object and no managed body
 * exists.
 */
namespace BelviMex.Interop.quameTo
{
  using System;
  using System.Runtime.CompilerServices;
  using System.Runtime.InteropServices;

  /// <summary>
  /// The GUID must equal the interface ID the COM server exposes. FDual makes the interface
  /// reachable through both its vtable and IDispatch, and FNonExtensible limits IDispatch to the
  /// members listed here.
  /// </summary>
  [Guid("6BD5C95A-E120-42EE-ADA6-956F26F15EFB")]
  [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
  [ComImport]
  public interface _PartDat
  {
    /// <summary>
    /// Declaration order fixes the vtable slot each call goes through, so inserting or moving a
    /// member shifts every later slot. The DispIds run from 1610809372 here to 1610809387 at
    /// LastRec and serve late-bound calls.
    /// </summary>
    [DispId(1610809372)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    void Clear();

    [DispId(1610809373)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    void InitializeFlags([In] SQLFlagConstants Value);

    /// <summary>
    /// Options carries [Optional], so a C# caller may leave it out. A failing HRESULT surfaces as
    /// an exception from the runtime, not as a false result.
    /// </summary>
    [DispId(1610809374)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool Add([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional, In] DatabaseAddConstants Options);

    [DispId(1610809375)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool AddBuffer([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional, In] DatabaseAddConstants Options);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809376)]
    bool Edit([MarshalAs(UnmanagedType.Interface), In] Database DB);

    [DispId(1610809377)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool Delete([MarshalAs(UnmanagedType.Interface), In] Database DB);

    [DispId(1610809378)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool DeleteBuffer([MarshalAs(UnmanagedType.Interface), In] Database DB);

    [DispId(1610809379)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool Find([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional, In] int Options);

    /// <summary>
    /// ListToFill crosses as a raw IDispatch pointer, so any COM-visible object can be passed and
    /// nothing here checks its kind.
    /// </summary>
    [DispId(1610809380)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool FillList([MarshalAs(UnmanagedType.Interface), In] Database DB, [MarshalAs(UnmanagedType.IDispatch), In] object ListToFill);

    /// <summary>
    /// UpdateRec and AddRec take another PartDat object by interface pointer instead of a Database.
    /// </summary>
    [DispId(1610809381)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    void UpdateRec([MarshalAs(UnmanagedType.Interface), In] PartDat Value);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809382)]
    void AddRec([MarshalAs(UnmanagedType.Interface), In] PartDat Value);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809383)]
    bool GotoRec([In] int Index);

    [DispId(1610809384)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool FirstRec();

    [DispId(1610809385)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool NextRec();

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809386)]
    bool PrevRec();

    [DispId(1610809387)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool LastRec();

    // Record fields with their SQL flags, and the other members the VB callers use;
    // DispIds where the VB copies give them.
    string Abbr { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
    SQLFlagConstants AbbrFlag { get; set; }
    /// <summary>
    /// Buffer and CountRec have no Flag partner. Every other field property pairs with a
    /// SQLFlagConstants property named after it plus Flag.
    /// </summary>
    int Buffer { get; set; }
    /// <summary>
    /// CountRec is read-only and arrives as a VARIANT boxed into object, so callers must cast or
    /// convert it.
    /// </summary>
    [DispId(1745027072)]
    object CountRec { [return: MarshalAs(UnmanagedType.Struct)] get; }
    DateTime Crtm { get; set; }
    SQLFlagConstants CrtmFlag { get; set; }
    int Div { get; set; }
    SQLFlagConstants DivFlag { get; set; }
    int Dsbl { get; set; }
    SQLFlagConstants DsblFlag { get; set; }
    DateTime Edtm { get; set; }
    SQLFlagConstants EdtmFlag { get; set; }
    double Fctr { get; set; }
    SQLFlagConstants FctrFlag { get; set; }
    /// <summary>
    /// String properties cross as BSTR in both directions.
    /// </summary>
    string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
    SQLFlagConstants NameFlag { get; set; }
    int Part { get; set; }
    SQLFlagConstants PartFlag { get; set; }
    int Ptgp { get; set; }
    SQLFlagConstants PtgpFlag { get; set; }
    int Rfc { get; set; }
    SQLFlagConstants RfcFlag { get; set; }
    string Text { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
    SQLFlagConstants TextFlag { get; set; }
    DateTime Trtm { get; set; }
    SQLFlagConstants TrtmFlag { get; set; }
    int User { get; set; }
    SQLFlagConstants UserFlag { get; set; }
  }
}
