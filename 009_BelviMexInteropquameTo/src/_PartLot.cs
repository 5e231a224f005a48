/*
 * Describes the dual COM interface of a part-lot record object, the widest of the part interfaces.
 * It adds cost, quantity, site, size, process and several date fields to the common set. Field
 * properties pair with SQLFlagConstants flags. Database-taking calls read or write records and
 * report a bool, and navigation calls step between records. All methods are InternalCall and run
 * in the COM object.
 */
namespace BelviMex.Interop.quameTo
{
  using System;
  using System.Runtime.CompilerServices;
  using System.Runtime.InteropServices;

  /// <summary>
  /// The GUID ties the interface to the COM server's definition. The flags make it dual, hidden
  /// from browsers and closed to members not listed here.
  /// </summary>
  [Guid("53BBDD6B-F931-4D9F-BC43-FE3A85F5A321")]
  [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
  [ComImport]
  public interface _PartLot
  {
    /// <summary>
    /// The vtable is laid out in declaration order, so no member may be inserted or moved. The
    /// method DispIds run from 1610809386 here to 1610809401 at LastRec.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809386)]
    void Clear();

    [DispId(1610809387)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    void InitializeFlags([In] SQLFlagConstants Value);

    /// <summary>
    /// Options is optional for C# callers. Any failing HRESULT is raised as an exception instead of
    /// returning false.
    /// </summary>
    [DispId(1610809388)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool Add([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional, In] DatabaseAddConstants Options);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809389)]
    bool AddBuffer([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional, In] DatabaseAddConstants Options);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809390)]
    bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809391)]
    bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809392)]
    bool DeleteBuffer([MarshalAs(UnmanagedType.Interface), In] Database DB);

    /// <summary>
    /// Find takes its Options as a plain int, not a DatabaseAddConstants value like Add.
    /// </summary>
    [DispId(1610809393)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool Find([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional, In] int Options);

    /// <summary>
    /// ListToFill is passed as an IDispatch pointer, and its type is not checked here.
    /// </summary>
    [DispId(1610809394)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool FillList([MarshalAs(UnmanagedType.Interface), In] Database DB, [MarshalAs(UnmanagedType.IDispatch), In] object ListToFill);

    /// <summary>
    /// UpdateRec and AddRec take a PartLot object, not a Database.
    /// </summary>
    [DispId(1610809395)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    void UpdateRec([MarshalAs(UnmanagedType.Interface), In] PartLot Value);

    [DispId(1610809396)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    void AddRec([MarshalAs(UnmanagedType.Interface), In] PartLot Value);

    [DispId(1610809397)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool GotoRec([In] int Index);

    [DispId(1610809398)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool FirstRec();

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1610809399)]
    bool NextRec();

    [DispId(1610809400)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool PrevRec();

    [DispId(1610809401)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool LastRec();

    // Record fields with their SQL flags, and the other members the VB callers use;
    // DispIds where the VB copies give them.
    string Abbr { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
    SQLFlagConstants AbbrFlag { get; set; }
    /// <summary>
    /// Buffer carries no Flag partner.
    /// </summary>
    int Buffer { get; set; }
    /// <summary>
    /// DateTime properties such as Ccpnt, Closed, Ctest, Hold, Rcpnt and Rtest cross as OLE DATE
    /// values.
    /// </summary>
    DateTime Ccpnt { get; set; }
    SQLFlagConstants CcpntFlag { get; set; }
    DateTime Closed { get; set; }
    SQLFlagConstants ClosedFlag { get; set; }
    double Cost { get; set; }
    SQLFlagConstants CostFlag { get; set; }
    /// <summary>
    /// CountRec sits in alphabetical order between Cost and Crtm. Moving it would shift the slots
    /// of every property after it. It returns a VARIANT as object.
    /// </summary>
    [DispId(1745027072)]
    object CountRec { [return: MarshalAs(UnmanagedType.Struct)] get; }
    DateTime Crtm { get; set; }
    SQLFlagConstants CrtmFlag { get; set; }
    DateTime Ctest { get; set; }
    SQLFlagConstants CtestFlag { get; set; }
    int Dsbl { get; set; }
    SQLFlagConstants DsblFlag { get; set; }
    DateTime Edtm { get; set; }
    SQLFlagConstants EdtmFlag { get; set; }
    double Fctr { get; set; }
    SQLFlagConstants FctrFlag { get; set; }
    DateTime Hold { get; set; }
    SQLFlagConstants HoldFlag { get; set; }
    int Lot { get; set; }
    SQLFlagConstants LotFlag { get; set; }
    string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
    SQLFlagConstants NameFlag { get; set; }
    int Part { get; set; }
    SQLFlagConstants PartFlag { get; set; }
    int Prcs { get; set; }
    SQLFlagConstants PrcsFlag { get; set; }
    /// <summary>
    /// Quantity and Cost are doubles, while Site, Size, Prcs and Utyp are ints.
    /// </summary>
    double Quantity { get; set; }
    SQLFlagConstants QuantityFlag { get; set; }
    DateTime Rcpnt { get; set; }
    SQLFlagConstants RcpntFlag { get; set; }
    int Rfc { get; set; }
    SQLFlagConstants RfcFlag { get; set; }
    DateTime Rtest { get; set; }
    SQLFlagConstants RtestFlag { get; set; }
    int Site { get; set; }
    SQLFlagConstants SiteFlag { get; set; }
    int Size { get; set; }
    SQLFlagConstants SizeFlag { get; set; }
    string Text { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
    SQLFlagConstants TextFlag { get; set; }
    DateTime Trtm { get; set; }
    SQLFlagConstants TrtmFlag { get; set; }
    int User { get; set; }
    SQLFlagConstants UserFlag { get; set; }
    int Utyp { get; set; }
    SQLFlagConstants UtypFlag { get; set; }
  }
}
