/*
 * Declares the COM interface for another record object with the same sixteen operations as
 * _SecuInf: database add, edit, delete, find and list calls, value copies through UpdateRec and
 * AddRec, and cursor moves. It has no field properties. The COM object implements every method,
 * and the interface only fixes how the runtime reaches it.
 */
namespace BelviMex.Interop.quameTo {
  using System;
  using System.Runtime.CompilerServices;
  using System.Runtime.InteropServices;
  
  
  /// <summary>
  /// This GUID is the interface's own IID. Sharing member names with _SecuInf does not make the two
  /// interfaces interchangeable.
  /// </summary>
  [ComImport()]
  [Guid("2F621666-ECF2-4E95-81A4-95BEC5854757")]
  [TypeLibType(4304)]
  public interface _SecuXtr {
    /// <summary>
    /// DispIds start at 0x60030020 here, two above _SecuInf's Clear. For example, GotoRec is
    /// 0x6003002B here but 0x60030029 there, so ids must not be copied between these interfaces.
    /// </summary>
    [DispId(0x60030020)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    void Clear();
    
    [DispId(0x60030021)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    void InitializeFlags([In()] SQLFlagConstants Value);
    
    [DispId(0x60030022)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool Add([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
    
    [DispId(0x60030023)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool AddBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
    
    [DispId(0x60030024)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
    
    [DispId(0x60030025)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
    
    [DispId(0x60030026)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
    
    [DispId(0x60030027)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool Find([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] int Options);
    
    [DispId(0x60030028)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool FillList([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
    
    /// <summary>
    /// UpdateRec and AddRec name SecuXtr, matching this interface, so a SecuInf cannot be passed to
    /// them.
    /// </summary>
    [DispId(0x60030029)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] SecuXtr Value);
    
    [DispId(0x6003002A)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] SecuXtr Value);
    
    [DispId(0x6003002B)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool GotoRec([In()] int Index);
    
    [DispId(0x6003002C)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool FirstRec();
    
    [DispId(0x6003002D)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool NextRec();
    
    [DispId(0x6003002E)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool PrevRec();
    
    [DispId(0x6003002F)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool LastRec();
  }
}
