/*
 * Declares the managed face of a COM coclass, so that `new SmplReqPrcsClass()` makes the runtime
 * create the COM object registered under the Guid. Each call is then passed to that object through
 * the _SmplReqPrcs and SmplReqPrcs interfaces. Every member is `extern` with InternalCall, with no
 * managed body. The object offers methods that take a Database interface pointer, bool-returning
 * navigation, and int and enum properties including Prcs. The object's state is held on the COM
 * side.
 */
namespace BelviMex.Interop.quameTo {
  using System;
  using System.Runtime.CompilerServices;
  using System.Runtime.InteropServices;

  /// <summary>
  /// The Guid must equal the CLSID the COM server registers, or creation throws a COMException.
  /// ClassInterfaceType.None means clients reach the object only through the implemented
  /// interfaces.
  /// </summary>
  [ComImport, Guid("40978EE4-C44F-4C9E-9D5C-4F691A277927"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
  public class SmplReqPrcsClass : _SmplReqPrcs, SmplReqPrcs {
    /// <summary>
    /// Method DispIds run consecutively from 0x60030014 at Clear to 0x60030023 at LastRec. Each
    /// must match the server's type library, because IDispatch clients find members by these
    /// numbers.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030014)]
    public virtual extern void Clear();
    [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030015)]
    public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
    /// <summary>
    /// DB is marshaled as a COM interface pointer and, as an [In] parameter, is not copied back.
    /// Options is marked Optional for late-bound callers.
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
    /// Options is typed as a plain int, not as the DatabaseAddConstants used by Add and AddBuffer.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001b)]
    public virtual extern bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);
    /// <summary>
    /// ListToFill is marshaled as IDispatch, so a managed object reaches the server through a COM
    /// callable wrapper.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001c)]
    public virtual extern bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
    /// <summary>
    /// Takes another object of this record's own interface type, so a second SmplReqPrcsClass can
    /// be passed directly.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001d)]
    public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] SmplReqPrcs Value);
    [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001e)]
    public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] SmplReqPrcs Value);
    /// <summary>
    /// Index goes to the server by value, and nothing on the managed side checks its range. The
    /// bool result is decided by the server.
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
    public virtual extern int Prcs { get; set; }
    [DispId(1745027082)]
    public virtual extern int Sreq { get; set; }
    /// <summary>
    /// Has the same enum type that InitializeFlags accepts.
    /// </summary>
    [DispId(1745027083)]
    public virtual extern SQLFlagConstants SreqFlag { get; set; }
  }
}
