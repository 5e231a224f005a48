/*
 * Declares the managed face of a COM coclass, so that `new SmplReqPartClass()` makes the runtime
 * create the COM object registered under the Guid and forward each call to it. Every member is
 * `extern` with InternalCall and has no managed body. Calls travel through the _SmplReqPart and
 * SmplReqPart interfaces. The object offers methods that act on a Database interface pointer,
 * bool-returning navigation, and int and enum properties such as Part and Sreq. All values live in
 * the COM object.
 */
namespace BelviMex.Interop.quameTo {
  using System;
  using System.Runtime.CompilerServices;
  using System.Runtime.InteropServices;

  /// <summary>
  /// The Guid must equal the CLSID the server registers, or creation throws a COMException.
  /// ClassInterfaceType.None keeps COM clients on the two implemented interfaces only.
  /// </summary>
  [ComImport, Guid("75527738-45E7-4E96-9EF4-6F34A38EC31F"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
  public class SmplReqPartClass : _SmplReqPart, SmplReqPart {
    /// <summary>
    /// Method DispIds here start at 0x60030014 and run consecutively to 0x60030023 at LastRec. Each
    /// must match the server's type library, since IDispatch clients resolve members by number.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030014)]
    public virtual extern void Clear();
    [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030015)]
    public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
    /// <summary>
    /// DB crosses as a COM interface pointer and is not marshaled back because it is [In]. Options
    /// is flagged Optional for late-bound callers.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030016)]
    public virtual extern bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
    [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030017)]
    public virtual extern bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
    [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030018)]
    public virtual extern bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
    [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030019)]
    public virtual extern bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
    [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001a)]
    public virtual extern bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
    /// <summary>
    /// Options is a plain int here, unlike the DatabaseAddConstants used by Add and AddBuffer.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001b)]
    public virtual extern bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);
    /// <summary>
    /// Because ListToFill is marshaled as IDispatch, a managed object is wrapped in a COM callable
    /// wrapper before the server sees it.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001c)]
    public virtual extern bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
    /// <summary>
    /// Accepts another object of this record's own interface type, such as a second
    /// SmplReqPartClass.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001d)]
    public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] SmplReqPart Value);
    [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001e)]
    public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] SmplReqPart Value);
    /// <summary>
    /// Index is forwarded by value with no managed-side bounds check. The bool result comes from
    /// the server.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001f)]
    public virtual extern bool GotoRec([In] int Index);
    [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030020)]
    public virtual extern bool FirstRec();
    [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030021)]
    public virtual extern bool NextRec();
    [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030022)]
    public virtual extern bool PrevRec();
    [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030023)]
    public virtual extern bool LastRec();

    // The members of the implemented interfaces that this class did not declare.
    [DispId(1745027090)]
    public virtual extern int Buffer { get; set; }
    [DispId(1745027073)]
    [IndexerName("Count")]
    public virtual extern object this[[In, MarshalAs(UnmanagedType.Interface)] Database DB] { [return: MarshalAs(UnmanagedType.Struct)] get; }
    [DispId(1745027080)]
    public virtual extern int Part { get; set; }
    [DispId(1745027082)]
    public virtual extern int Sreq { get; set; }
    /// <summary>
    /// Has the same SQLFlagConstants type that InitializeFlags takes.
    /// </summary>
    [DispId(1745027083)]
    public virtual extern SQLFlagConstants SreqFlag { get; set; }
  }
}
