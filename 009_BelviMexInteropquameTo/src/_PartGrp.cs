/*
 * Describes the dual COM interface of a part-group record object. It has the same member shape as
 * the other part interfaces, but it has no Part or Div field. Field properties are paired with
 * SQLFlagConstants flags. Data calls take a Database and return a bool, and a navigation group
 * steps between records. Every method is InternalCall, so calls go straight to the COM object.
 */
namespace BelviMex.Interop.quameTo
{
  using System;
  using System.Runtime.CompilerServices;
  using System.Runtime.InteropServices;

  /// <summary>
  /// ComImport with this GUID binds the interface to an existing COM definition, and FHidden keeps
  /// it out of type browsers.
  /// </summary>
  [ComImport]
  [Guid("22AF2828-004F-4B0B-8A44-B1790EDD8DBF")]
  [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
  public interface _PartGrp
  {
    /// <summary>
    /// Slots follow declaration order, so the method sequence and the alphabetical property run
    /// below must stay as they are. The DispIds here run from 1610809368 to 1610809383 at LastRec.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809368)]
    void Clear();

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809369)]
    void InitializeFlags([In] SQLFlagConstants Value);

    /// <summary>
    /// Add and AddBuffer take the same arguments and differ only in slot and DispId. Options may be
    /// omitted by C# callers.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809370)]
    bool Add([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional, In] DatabaseAddConstants Options);

    [DispId(1610809371)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool AddBuffer([MarshalAs(UnmanagedType.Interface), In] Database DB, [In, Optional] DatabaseAddConstants Options);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809372)]
    bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);

    [DispId(1610809373)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809374)]
    bool DeleteBuffer([MarshalAs(UnmanagedType.Interface), In] Database DB);

    [DispId(1610809375)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool Find([MarshalAs(UnmanagedType.Interface), In] Database DB, [In, Optional] int Options);

    /// <summary>
    /// ListToFill is marshalled as IDispatch, so the callee receives whatever object the caller
    /// supplies.
    /// </summary>
    [DispId(1610809376)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool FillList([MarshalAs(UnmanagedType.Interface), In] Database DB, [MarshalAs(UnmanagedType.IDispatch), In] object ListToFill);

    /// <summary>
    /// The record-to-record calls take a PartGrp object by interface pointer and return nothing.
    /// </summary>
    [DispId(1610809377)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    void UpdateRec([MarshalAs(UnmanagedType.Interface), In] PartGrp Value);

    [DispId(1610809378)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    void AddRec([MarshalAs(UnmanagedType.Interface), In] PartGrp Value);

    [DispId(1610809379)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool GotoRec([In] int Index);

    [DispId(1610809380)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool FirstRec();

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809381)]
    bool NextRec();

    [DispId(1610809382)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool PrevRec();

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809383)]
    bool LastRec();

    // Record fields with their SQL flags, and the other members the VB callers use;
    // DispIds where the VB copies give them.
    string Abbr { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
    SQLFlagConstants AbbrFlag { get; set; }
    /// <summary>
    /// Buffer has no Flag property, unlike the SQL field properties around it.
    /// </summary>
    int Buffer { get; set; }
    /// <summary>
    /// CountRec has the same DispId as in the other part interfaces and returns a VARIANT as
    /// object.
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
    /// Fctr is a double, while the numeric fields that follow are ints.
    /// </summary>
    double Fctr { get; set; }
    SQLFlagConstants FctrFlag { get; set; }
    string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
    SQLFlagConstants NameFlag { get; set; }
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
