/*
 * Declares the managed face of a COM coclass, so that `new SmplReqStateClass()` makes the runtime
 * create the COM object registered under the Guid and forward each call to it. Every member is
 * `extern` with InternalCall and has no managed body. Calls go through the _SmplReqState and
 * SmplReqState interfaces. The object offers Database-based methods, bool-returning navigation,
 * and int and enum properties including State. All of its values are held by the COM object.
 */
namespace BelviMex.Interop.quameTo {
  using System;
  using System.Runtime.CompilerServices;
  using System.Runtime.InteropServices;

  /// <summary>
  /// The Guid must equal the CLSID the COM server registers, or creation throws a COMException. The
  /// order of these attributes has no effect. ClassInterfaceType.None limits COM clients to the
  /// implemented interfaces.
  /// </summary>
  [ComImport, Guid("49E00122-F881-4E59-BB44-D0C479166251"), TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None)]
  public class SmplReqStateClass : _SmplReqState, SmplReqState {
    /// <summary>
    /// Method DispIds run consecutively from 0x60030014 at Clear to 0x60030023 at LastRec. Each
    /// must match the server's type library, because IDispatch clients resolve members by them.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030014)]
    public virtual extern void Clear();
    [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030015)]
    public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
    /// <summary>
    /// DB crosses as a COM interface pointer and, being [In], is not marshaled back. Options
    /// carries the Optional attribute for late-bound callers.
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
    /// Options is a plain int here, unlike the DatabaseAddConstants that Add and AddBuffer take.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001b)]
    public virtual extern bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);
    /// <summary>
    /// ListToFill is marshaled as IDispatch, so a managed object is handed over through a COM
    /// callable wrapper.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001c)]
    public virtual extern bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
    /// <summary>
    /// Accepts another object of this record's own interface type, so a second SmplReqStateClass
    /// can be passed as is.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001d)]
    public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] SmplReqState Value);
    [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001e)]
    public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] SmplReqState Value);
    /// <summary>
    /// Index is passed by value with no managed range check. The server alone decides the bool
    /// result.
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
    public virtual extern int Buffer { get; set; }
    public virtual extern int Sreq { get; set; }
    /// <summary>
    /// Has the same SQLFlagConstants type that InitializeFlags takes.
    /// </summary>
    public virtual extern SQLFlagConstants SreqFlag { get; set; }
    public virtual extern int State { get; set; }
      /// <summary>
      /// IndexerName makes this read-only indexer appear to COM and other languages as a property
      /// Count(DB). C# reads it as instance[db]. The VARIANT result comes back as object and must
      /// be cast by the caller.
      /// </summary>
      [System.Runtime.InteropServices.DispId(1745027073), System.Runtime.CompilerServices.IndexerName("Count")]
      public virtual extern object this[[System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB] { [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] get; }
  }
}
