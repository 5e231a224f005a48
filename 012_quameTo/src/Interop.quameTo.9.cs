/*
 * Declares four managed wrappers for COM classes, each tied to a CLSID by its Guid, so creating
 * one with new has the runtime create the matching COM object. Every method is extern with no
 * managed body, so each call goes to that object and all results and state live there. All four
 * classes offer Clear, InitializeFlags, Find, FillList, UpdateRec, AddRec and the GotoRec,
 * FirstRec, NextRec, PrevRec and LastRec calls. PrcsDatClass, PrcsGrpClass and PrcsPartMapClass
 * also have Add, AddBuffer, Edit, Delete and DeleteBuffer, which take a Database; PrcsCorpClass
 * does not.
 */
namespace quameTo
{
  using System;
  using System.Runtime.CompilerServices;
  using System.Runtime.InteropServices;

  /// <summary>
  /// ClassInterfaceType.None means no class interface is generated, so COM clients reach this
  /// object only through PrcsCorp and _PrcsCorp. FCanCreate marks the class as creatable, and
  /// changing the Guid would create a different COM class.
  /// </summary>
  [ClassInterface(ClassInterfaceType.None), ComImport, Guid("80D24EFB-52E5-4EDC-BEEE-5BEB71255949"), TypeLibType(TypeLibTypeFlags.FCanCreate)]
  public class PrcsCorpClass : PrcsCorp, _PrcsCorp
  {
    /// <summary>
    /// InternalCall on an extern member of a ComImport class makes the runtime forward the call to
    /// the COM object. The DispId must equal the id the COM type gives this member, or late-bound
    /// calls reach another member.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x60030026)]
    public virtual extern void Clear();

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x60030027)]
    public virtual extern void InitializeFlags([In] SQLFlagConstants Value);

    /// <summary>
    /// DB is passed as a COM interface pointer. Options is marked optional for COM callers, and any
    /// meaning it has is decided by the COM object.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x60030028)]
    public virtual extern bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);

    /// <summary>
    /// ListToFill is marshaled as IDispatch, so whatever object is passed must be reachable through
    /// that interface; a managed object is exposed through a COM callable wrapper.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x60030029)]
    public virtual extern bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

    /// <summary>
    /// Takes another PrcsCorp as an interface pointer rather than a copy of its fields, so the COM
    /// object reads the values from it during the call.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x6003002A)]
    public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] PrcsCorp Value);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x6003002B)]
    public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] PrcsCorp Value);

    /// <summary>
    /// Index goes to the COM object unchecked; the bool result and any range rule come from that
    /// object.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x6003002C)]
    public virtual extern bool GotoRec([In] int Index);

    /// <summary>
    /// FirstRec, NextRec, PrevRec and LastRec take no arguments, so any current position they use
    /// is held inside the COM object between calls.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x6003002D)]
    public virtual extern bool FirstRec();

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x6003002E)]
    public virtual extern bool NextRec();

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x6003002F)]
    public virtual extern bool PrevRec();

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x60030030)]
    public virtual extern bool LastRec();
  }

  /// <summary>
  /// Dispatch ids here start at 0x6003001C, so a method with the same name has a different id than
  /// in PrcsCorpClass: Clear is 0x6003001C here but 0x60030026 there. Ids can't be copied between
  /// these classes.
  /// </summary>
  [ClassInterface(ClassInterfaceType.None), ComImport, Guid("BBC1448C-A8E9-4ED0-B3F6-40FD5E44ACB4"), TypeLibType(TypeLibTypeFlags.FCanCreate)]
  public class PrcsDatClass : PrcsDat, _PrcsDat
  {
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x6003001C)]
    public virtual extern void Clear();

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x6003001D)]
    public virtual extern void InitializeFlags([In] SQLFlagConstants Value);

    /// <summary>
    /// Add and AddBuffer take a DatabaseAddConstants option, while Find takes a plain int, so their
    /// option values are not interchangeable.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x6003001E)]
    public virtual extern bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x6003001F)]
    public virtual extern bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);

    /// <summary>
    /// Edit, Delete and DeleteBuffer take only the Database; which record they act on is set by the
    /// COM object's own state.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x60030020)]
    public virtual extern bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x60030021)]
    public virtual extern bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x60030022)]
    public virtual extern bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x60030023)]
    public virtual extern bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x60030024)]
    public virtual extern bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

    /// <summary>
    /// UpdateRec and AddRec here take a PrcsDat, so passing one of the other wrapper types fails to
    /// compile.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x60030025)]
    public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] PrcsDat Value);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x60030026)]
    public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] PrcsDat Value);

    /// <summary>
    /// The ids run on in steps of one from Clear at 0x6003001C to LastRec at 0x6003002B, in
    /// declaration order.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x60030027)]
    public virtual extern bool GotoRec([In] int Index);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x60030028)]
    public virtual extern bool FirstRec();

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x60030029)]
    public virtual extern bool NextRec();

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x6003002A)]
    public virtual extern bool PrevRec();

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x6003002B)]
    public virtual extern bool LastRec();
  }

  /// <summary>
  /// Same shape as PrcsDatClass, but its ids start at 0x60030018, so Clear here is 0x60030018.
  /// </summary>
  [ClassInterface(ClassInterfaceType.None), ComImport, Guid("05706A62-8853-4CDC-A948-E10A1259A33E"), TypeLibType(TypeLibTypeFlags.FCanCreate)]
  public class PrcsGrpClass : PrcsGrp, _PrcsGrp
  {
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x60030018)]
    public virtual extern void Clear();

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x60030019)]
    public virtual extern void InitializeFlags([In] SQLFlagConstants Value);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x6003001A)]
    public virtual extern bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x6003001B)]
    public virtual extern bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x6003001C)]
    public virtual extern bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x6003001D)]
    public virtual extern bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x6003001E)]
    public virtual extern bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);

    /// <summary>
    /// Find has the same signature as in the other classes, with Options typed as int.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x6003001F)]
    public virtual extern bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x60030020)]
    public virtual extern bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

    /// <summary>
    /// Typed to PrcsGrp, so records are exchanged only between objects of this COM type.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x60030021)]
    public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] PrcsGrp Value);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x60030022)]
    public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] PrcsGrp Value);

    /// <summary>
    /// GotoRec's Index is passed as is; this class and the others do no bounds check on the managed
    /// side.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x60030023)]
    public virtual extern bool GotoRec([In] int Index);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x60030024)]
    public virtual extern bool FirstRec();

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x60030025)]
    public virtual extern bool NextRec();

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x60030026)]
    public virtual extern bool PrevRec();

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x60030027)]
    public virtual extern bool LastRec();
  }

  /// <summary>
  /// Same members as PrcsGrpClass, with ids starting at 0x60030014. Calls go through PrcsPartMap
  /// and _PrcsPartMap because no class interface is generated.
  /// </summary>
  [ClassInterface(ClassInterfaceType.None), ComImport, Guid("B2B74029-377D-4574-A8DB-745925D1D75B"), TypeLibType(TypeLibTypeFlags.FCanCreate)]
  public class PrcsPartMapClass : PrcsPartMap, _PrcsPartMap
  {
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x60030014)]
    public virtual extern void Clear();

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x60030015)]
    public virtual extern void InitializeFlags([In] SQLFlagConstants Value);

    /// <summary>
    /// Options is marked optional; when a caller leaves it out, the value the COM object gets is
    /// decided by interop, not by code here.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x60030016)]
    public virtual extern bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x60030017)]
    public virtual extern bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x60030018)]
    public virtual extern bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x60030019)]
    public virtual extern bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x6003001A)]
    public virtual extern bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x6003001B)]
    public virtual extern bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);

    /// <summary>
    /// ListToFill must be usable through IDispatch, as in the other FillList declarations.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x6003001C)]
    public virtual extern bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

    /// <summary>
    /// UpdateRec and AddRec take a PrcsPartMap interface pointer and return nothing, so there is no
    /// bool to check after them.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x6003001D)]
    public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] PrcsPartMap Value);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x6003001E)]
    public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] PrcsPartMap Value);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x6003001F)]
    public virtual extern bool GotoRec([In] int Index);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x60030020)]
    public virtual extern bool FirstRec();

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x60030021)]
    public virtual extern bool NextRec();

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x60030022)]
    public virtual extern bool PrevRec();

    /// <summary>
    /// LastRec ends the id run at 0x60030023, ten steps after Clear at 0x60030014.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x60030023)]
    public virtual extern bool LastRec();
  }
}
