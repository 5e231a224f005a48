/*
 * Declares the managed face of a COM coclass, so that `new SmplReqLoptClass()` makes the runtime
 * create the COM object registered under the Guid, and every member call is forwarded to that
 * object. No member has a managed body. Each is `extern` with InternalCall, and the runtime routes
 * it through the _SmplReqLopt and SmplReqLopt interfaces. The class has methods that take a
 * Database interface pointer, bool-returning navigation methods, and int and enum properties. All
 * state lives in the COM object, not in this class.
 */
namespace BelviMex.Interop.quameTo {
  using System;
  using System.Runtime.CompilerServices;
  using System.Runtime.InteropServices;

  /// <summary>
  /// The Guid must equal the CLSID the COM server registers; otherwise creation fails with a
  /// COMException. ClassInterfaceType.None means no class interface is generated, so COM clients
  /// reach the object only through the two listed interfaces.
  /// </summary>
  [ComImport, Guid("E18229EF-42F4-4F65-AA59-FB975481F742"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
  public class SmplReqLoptClass : _SmplReqLopt, SmplReqLopt {
    /// <summary>
    /// Method DispIds run consecutively from 0x60030016 at Clear to 0x60030025 at LastRec. Each
    /// must match the number in the server's type library, because IDispatch clients find members
    /// by it.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030016)]
    public virtual extern void Clear();
    [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030017)]
    public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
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
    [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001d)]
    public virtual extern bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);
    [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001e)]
    public virtual extern bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
    [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001f)]
    public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] SmplReqLopt Value);
    [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030020)]
    public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] SmplReqLopt Value);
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
    public virtual extern int Opt { get; set; }
    [DispId(1745027084)]
    public virtual extern int Sreq { get; set; }
    /// <summary>
    /// Has the same SQLFlagConstants type that InitializeFlags accepts.
    /// </summary>
    [DispId(1745027085)]
    public virtual extern SQLFlagConstants SreqFlag { get; set; }
    [DispId(1745027082)]
    public virtual extern int Typ { get; set; }
  }
}
