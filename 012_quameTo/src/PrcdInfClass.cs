/*
 * Binds the COM coclass PrcdInfClass, reached through PrcdInf and _PrcdInf. It carries the same
 * record call set as JobDscClass, but declares no properties on the class itself. Every method is
 * extern, so the runtime forwards each call to the COM object and the class holds no managed
 * state.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
  /// <summary>
  /// TypeLibTypeFlags.FCanCreate marks the coclass as creatable. The Guid is the CLSID used when a
  /// PrcdInfClass is constructed.
  /// </summary>
  [ClassInterface(ClassInterfaceType.None), ComImport, Guid("4B104BED-ACDC-4D7F-AE63-55D4A3C1EBFE"), TypeLibType(TypeLibTypeFlags.FCanCreate)]
  public class PrcdInfClass : PrcdInf, _PrcdInf
  {
    /// <summary>
    /// Dispatch ids run from 0x60030016 for Clear to 0x60030025 for LastRec, one per method in this
    /// order. They repeat those of _PrcsStateTrans, which COM allows because dispatch ids are
    /// scoped to one interface.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x60030016)]
    public virtual extern void Clear();
    
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x60030017)]
    public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
    
    /// <summary>
    /// InternalCall without MethodCodeType.Runtime, unlike in JobDscClass, still leaves the body to
    /// the runtime, because the class is ComImport.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x60030018)]
    public virtual extern bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
    
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x60030019)]
    public virtual extern bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
    
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x6003001A)]
    public virtual extern bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
    
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x6003001B)]
    public virtual extern bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
    
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x6003001C)]
    public virtual extern bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
    
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x6003001D)]
    public virtual extern bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);
    
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x6003001E)]
    public virtual extern bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
    
    /// <summary>
    /// The record passed in is a PrcdInf marshaled as a COM interface pointer, so a PrcdInfClass or
    /// any other object implementing PrcdInf can be given.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x6003001F)]
    public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] PrcdInf Value);
    
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x60030020)]
    public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] PrcdInf Value);
    
    /// <summary>
    /// Index is passed by value as an int. The bool result is the only feedback from GotoRec and
    /// from the four moves after it.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x60030021)]
    public virtual extern bool GotoRec([In] int Index);
    
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x60030022)]
    public virtual extern bool FirstRec();
    
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x60030023)]
    public virtual extern bool NextRec();
    
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x60030024)]
    public virtual extern bool PrevRec();
    
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x60030025)]
    public virtual extern bool LastRec();
  }
}
