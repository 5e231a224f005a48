/*
 * Declares a COM interface with only eleven methods: Clear, InitializeFlags, Find, FillList, the
 * two value copies and the five cursor moves. It has no Add, AddBuffer, Edit, Delete or
 * DeleteBuffer. Records can be found, listed and walked through it, but no method here writes to a
 * Database. It declares no field properties, so every vtable slot belongs to these methods.
 */
namespace BelviMex.Interop.quameTo {
  using System;
  using System.Runtime.CompilerServices;
  using System.Runtime.InteropServices;
  
  
  [ComImport()]
  [Guid("2EF6CC83-9F95-4176-8636-D4A05872FB8A")]
  [TypeLibType(4304)]
  public interface _SgrpExt {
    /// <summary>
    /// DispIds run from 0x60030032 to 0x6003003C, eleven consecutive values, so Find follows
    /// InitializeFlags at 0x60030034.
    /// </summary>
    [DispId(0x60030032)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    void Clear();
    
    [DispId(0x60030033)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    void InitializeFlags([In()] SQLFlagConstants Value);
    
    [DispId(0x60030034)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool Find([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] int Options);
    
    [DispId(0x60030035)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool FillList([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
    
    [DispId(0x60030036)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] SgrpExt Value);
    
    [DispId(0x60030037)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] SgrpExt Value);
    
    [DispId(0x60030038)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool GotoRec([In()] int Index);
    
    [DispId(0x60030039)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool FirstRec();
    
    [DispId(0x6003003A)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool NextRec();
    
    [DispId(0x6003003B)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool PrevRec();
    
    [DispId(0x6003003C)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool LastRec();
  }
}
