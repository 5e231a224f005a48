/*
 * Describes the dual COM interface of a part-revision record object. It carries start and finish
 * times (Sttm, Fntm) and a Ptrv field besides the common part fields. Each field except Buffer and
 * CountRec has a SQLFlagConstants flag. The data calls take a Database and return a bool, and the
 * navigation calls move between records. Every method is InternalCall, and the COM object does the
 * work.
 */
namespace BelviMex.Interop.quameTo
{
  using System;
  using System.Runtime.CompilerServices;
  using System.Runtime.InteropServices;

  /// <summary>
  /// The GUID must match the COM server's interface ID. FDual lets calls go through the vtable or
  /// IDispatch.
  /// </summary>
  [Guid("72396F79-23A4-4528-889C-D13AB020D2B9")]
  [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
  [ComImport]
  public interface _PartRev
  {
    /// <summary>
    /// Member order defines the vtable slots, so keep it fixed. The method DispIds run from
    /// 1610809374 here to 1610809389 at LastRec.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809374)]
    void Clear();

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809375)]
    void InitializeFlags([In] SQLFlagConstants Value);

    /// <summary>
    /// Options may be left out by a C# caller because of [Optional].
    /// </summary>
    [DispId(1610809376)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool Add([MarshalAs(UnmanagedType.Interface), In] Database DB, [In, Optional] DatabaseAddConstants Options);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809377)]
    bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);

    [DispId(1610809378)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);

    [DispId(1610809379)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809380)]
    bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);

    /// <summary>
    /// Unlike Add, Find takes a plain int for Options.
    /// </summary>
    [DispId(1610809381)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool Find([MarshalAs(UnmanagedType.Interface), In] Database DB, [In, Optional] int Options);

    [DispId(1610809382)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool FillList([MarshalAs(UnmanagedType.Interface), In] Database DB, [MarshalAs(UnmanagedType.IDispatch), In] object ListToFill);

    /// <summary>
    /// UpdateRec and AddRec take a PartRev object by interface pointer.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809383)]
    void UpdateRec([MarshalAs(UnmanagedType.Interface), In] PartRev Value);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809384)]
    void AddRec([MarshalAs(UnmanagedType.Interface), In] PartRev Value);

    [DispId(1610809385)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool GotoRec([In] int Index);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809386)]
    bool FirstRec();

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809387)]
    bool NextRec();

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809388)]
    bool PrevRec();

    [DispId(1610809389)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool LastRec();

    // Record fields with their SQL flags, and the other members the VB callers use;
    // DispIds where the VB copies give them.
    string Abbr { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
    SQLFlagConstants AbbrFlag { get; set; }
    /// <summary>
    /// Buffer has no Flag partner, like CountRec.
    /// </summary>
    int Buffer { get; set; }
    /// <summary>
    /// CountRec is read-only and returns a VARIANT, so its value needs a cast or conversion.
    /// </summary>
    [DispId(1745027072)]
    object CountRec { [return: MarshalAs(UnmanagedType.Struct)] get; }
    DateTime Crtm { get; set; }
    SQLFlagConstants CrtmFlag { get; set; }
    int Dsbl { get; set; }
    SQLFlagConstants DsblFlag { get; set; }
    DateTime Edtm { get; set; }
    SQLFlagConstants EdtmFlag { get; set; }
    double Fctr { get; set; }
    SQLFlagConstants FctrFlag { get; set; }
    /// <summary>
    /// Fntm and Sttm are DateTime values and cross as OLE DATE.
    /// </summary>
    DateTime Fntm { get; set; }
    SQLFlagConstants FntmFlag { get; set; }
    string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
    SQLFlagConstants NameFlag { get; set; }
    int Part { get; set; }
    SQLFlagConstants PartFlag { get; set; }
    int Ptrv { get; set; }
    SQLFlagConstants PtrvFlag { get; set; }
    int Rfc { get; set; }
    SQLFlagConstants RfcFlag { get; set; }
    DateTime Sttm { get; set; }
    SQLFlagConstants SttmFlag { get; set; }
    string Text { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
    SQLFlagConstants TextFlag { get; set; }
    DateTime Trtm { get; set; }
    SQLFlagConstants TrtmFlag { get; set; }
    int User { get; set; }
    SQLFlagConstants UserFlag { get; set; }
  }
}
