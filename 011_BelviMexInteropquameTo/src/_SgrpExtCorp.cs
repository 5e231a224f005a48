/*
 * Has the same eleven-method shape as _SgrpExt: Clear, InitializeFlags, Find and FillList against
 * a Database, UpdateRec and AddRec for value copies, and five cursor moves. It has no add, edit or
 * delete calls and no field properties. It differs only in its IID, its DispIds and the
 * SgrpExtCorp type its copy methods take.
 */
namespace BelviMex.Interop.quameTo {
  using System;
  using System.Runtime.CompilerServices;
  using System.Runtime.InteropServices;
  
  
  [ComImport()]
  [Guid("148279A8-16D4-4FC7-B00C-5C5692CAFC78")]
  [TypeLibType(4304)]
  public interface _SgrpExtCorp {
    /// <summary>
    /// DispIds start at 0x60030046 and end at 0x60030050 for LastRec, twenty above the matching ids
    /// in _SgrpExt.
    /// </summary>
    [DispId(0x60030046)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    void Clear();
    
    [DispId(0x60030047)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    void InitializeFlags([In()] SQLFlagConstants Value);
    
    [DispId(0x60030048)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool Find([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] int Options);
    
    [DispId(0x60030049)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool FillList([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
    
    /// <summary>
    /// UpdateRec and AddRec take an SgrpExtCorp, so an SgrpExt value cannot stand in for it.
    /// </summary>
    [DispId(0x6003004A)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] SgrpExtCorp Value);
    
    [DispId(0x6003004B)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] SgrpExtCorp Value);
    
    [DispId(0x6003004C)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool GotoRec([In()] int Index);
    
    [DispId(0x6003004D)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool FirstRec();
    
    [DispId(0x6003004E)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool NextRec();
    
    [DispId(0x6003004F)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool PrevRec();
    
    [DispId(0x60030050)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool LastRec();
  }
}
