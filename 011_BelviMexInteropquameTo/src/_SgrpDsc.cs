/*
 * Declares the COM interface for a record object whose fields are all integers. It carries the
 * sixteen shared database, copy and cursor methods, followed by Buffer, Desc, Dsgp, Sgrp and Tsno,
 * with SgrpFlag as the only flag property. Calls pass straight to the COM object, and both methods
 * and properties keep their declared order in the vtable.
 */
namespace BelviMex.Interop.quameTo {
  using System;
  using System.Runtime.CompilerServices;
  using System.Runtime.InteropServices;
  
  
  [ComImport()]
  [Guid("9800A192-2990-40BA-B883-BE8DDC27A917")]
  [TypeLibType(4304)]
  public interface _SgrpDsc {
    /// <summary>
    /// DispIds here start lowest of these interfaces, at 0x60030014, and end at 0x60030023 for
    /// LastRec, which is 0x14 plus fifteen steps.
    /// </summary>
    [DispId(0x60030014)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    void Clear();
    
    [DispId(0x60030015)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    void InitializeFlags([In()] SQLFlagConstants Value);
    
    /// <summary>
    /// Add and AddBuffer share one signature, and each takes an optional DatabaseAddConstants that
    /// is zero when C# omits it.
    /// </summary>
    [DispId(0x60030016)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool Add([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
    
    [DispId(0x60030017)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool AddBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
    
    [DispId(0x60030018)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
    
    [DispId(0x60030019)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
    
    [DispId(0x6003001A)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
    
    /// <summary>
    /// Find's Options is a plain int rather than an enum like Add's, so the .NET side passes any
    /// 32-bit value unchecked.
    /// </summary>
    [DispId(0x6003001B)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool Find([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] int Options);
    
    [DispId(0x6003001C)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool FillList([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
    
    /// <summary>
    /// UpdateRec and AddRec accept only an SgrpDsc, marshaled as an interface pointer.
    /// </summary>
    [DispId(0x6003001D)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] SgrpDsc Value);
    
    [DispId(0x6003001E)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] SgrpDsc Value);
    
    [DispId(0x6003001F)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool GotoRec([In()] int Index);
    
    [DispId(0x60030020)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool FirstRec();
    
    [DispId(0x60030021)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool NextRec();
    
    [DispId(0x60030022)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool PrevRec();
    
    [DispId(0x60030023)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool LastRec();

    // Record fields with their SQL flags, and the other members the VB callers use;
    // DispIds where the VB copies give them.
    int Buffer { get; set; }
    /// <summary>
    /// Desc and Dsgp are ints without flag partners; only Sgrp is paired with a SQLFlagConstants
    /// value.
    /// </summary>
    int Desc { get; set; }
    int Dsgp { get; set; }
    int Sgrp { get; set; }
    SQLFlagConstants SgrpFlag { get; set; }
    int Tsno { get; set; }
  }
}
