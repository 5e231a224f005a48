/*
 * Declares the managed face of a COM coclass, so that `new SmplReqOptClass()` makes the runtime
 * create the COM object registered under the Guid. Every call is forwarded to that object through
 * the _SmplReqOpt and SmplReqOpt interfaces, since each member is `extern` with InternalCall and
 * has no managed body. The object offers Database-based methods, bool-returning record navigation,
 * and properties including a BSTR string, Lstr. All state sits in the COM object.
 */
namespace BelviMex.Interop.quameTo {
  using System;
  using System.Runtime.CompilerServices;
  using System.Runtime.InteropServices;

  /// <summary>
  /// The Guid must equal the CLSID the COM server registers, or creation throws a COMException.
  /// With ClassInterfaceType.None, COM clients see the object only through the two implemented
  /// interfaces.
  /// </summary>
  [ComImport, Guid("BA98015A-A770-4355-B12C-EDE4A4D9787E"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
  public class SmplReqOptClass : _SmplReqOpt, SmplReqOpt {
    /// <summary>
    /// Method DispIds run consecutively from 0x60030016 at Clear to 0x60030025 at LastRec. Each
    /// must match the server's type library, because IDispatch clients look members up by these
    /// numbers.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030016)]
    public virtual extern void Clear();
    [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030017)]
    public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
    /// <summary>
    /// DB is passed as a COM interface pointer and, being [In], is not marshaled back. Options
    /// carries the Optional attribute, so late-bound callers may omit it.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030018)]
    public virtual extern bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
    [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030019)]
    public virtual extern bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
    [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001a)]
    public virtual extern bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
    [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001b)]
    public virtual extern bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
    [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001c)]
    public virtual extern bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
    /// <summary>
    /// Options here is a plain int, not the DatabaseAddConstants type used by Add and AddBuffer.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001d)]
    public virtual extern bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);
    /// <summary>
    /// ListToFill is marshaled as IDispatch, so a managed list object is handed to the server
    /// through a COM callable wrapper.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001e)]
    public virtual extern bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
    [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001f)]
    public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] SmplReqOpt Value);
    /// <summary>
    /// The argument is typed as this record's own interface, so another SmplReqOptClass instance
    /// can be passed as is.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030020)]
    public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] SmplReqOpt Value);
    /// <summary>
    /// Index goes to the server by value without any managed range check. The server alone decides
    /// the bool result.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030021)]
    public virtual extern bool GotoRec([In] int Index);
    [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030022)]
    public virtual extern bool FirstRec();
    [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030023)]
    public virtual extern bool NextRec();
    [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030024)]
    public virtual extern bool PrevRec();
    [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030025)]
    public virtual extern bool LastRec();

    // The members of the implemented interfaces that this class did not declare.
    [DispId(1745027092)]
    public virtual extern int Buffer { get; set; }
    [DispId(1745027073)]
    [IndexerName("Count")]
    public virtual extern object this[[In, MarshalAs(UnmanagedType.Interface)] Database DB] { [return: MarshalAs(UnmanagedType.Struct)] get; }
    [DispId(1745027080)]
    public virtual extern string Lstr { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
    [DispId(1745027110)]
    public virtual extern int Ndx { get; set; }
    [DispId(1745027084)]
    public virtual extern int Sreq { get; set; }
    /// <summary>
    /// Has the same enum type as the argument of InitializeFlags.
    /// </summary>
    [DispId(1745027085)]
    public virtual extern SQLFlagConstants SreqFlag { get; set; }
    [DispId(1745027082)]
    public virtual extern int Typ { get; set; }
  }
}
