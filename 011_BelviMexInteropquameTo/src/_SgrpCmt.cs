/*
 * Declares the COM interface for a record object whose fields include two DateTime values and two
 * strings. It carries the same sixteen database, copy and cursor methods as _SecuInf, followed by
 * ten properties for the current record's fields. Only Crtm and Sgrp have a SQLFlagConstants
 * partner; Buffer, Edtm, Empl, Note, Test and Tsno stand alone. Property order, like method order,
 * sets vtable slots, which follow LastRec.
 */
namespace BelviMex.Interop.quameTo {
  using System;
  using System.Runtime.CompilerServices;
  using System.Runtime.InteropServices;
  
  
  [ComImport()]
  [Guid("6D422563-8D62-4386-ACBA-5781BED183D9")]
  [TypeLibType(4304)]
  public interface _SgrpCmt {
    /// <summary>
    /// Method DispIds run from 0x60030018 to 0x60030027, sixteen consecutive values, one per method
    /// in declaration order.
    /// </summary>
    [DispId(0x60030018)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    void Clear();
    
    [DispId(0x60030019)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    void InitializeFlags([In()] SQLFlagConstants Value);
    
    [DispId(0x6003001A)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool Add([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
    
    [DispId(0x6003001B)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool AddBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
    
    [DispId(0x6003001C)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
    
    [DispId(0x6003001D)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
    
    [DispId(0x6003001E)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
    
    [DispId(0x6003001F)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool Find([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] int Options);
    
    /// <summary>
    /// FillList takes the target list as IDispatch, while DB stays a typed Database interface
    /// pointer.
    /// </summary>
    [DispId(0x60030020)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool FillList([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
    
    [DispId(0x60030021)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] SgrpCmt Value);
    
    [DispId(0x60030022)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] SgrpCmt Value);
    
    /// <summary>
    /// GotoRec and the four cursor moves after it each return a bool the caller has to test, and
    /// none of them takes a Database.
    /// </summary>
    [DispId(0x60030023)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool GotoRec([In()] int Index);
    
    [DispId(0x60030024)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool FirstRec();
    
    [DispId(0x60030025)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool NextRec();
    
    [DispId(0x60030026)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool PrevRec();
    
    [DispId(0x60030027)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool LastRec();

    // Record fields with their SQL flags, and the other members the VB callers use;
    // DispIds where the VB copies give them.
    int Buffer { get; set; }
    /// <summary>
    /// Crtm and Edtm are DateTime values, which COM interop marshals as OLE Automation DATE values.
    /// </summary>
    DateTime Crtm { get; set; }
    SQLFlagConstants CrtmFlag { get; set; }
    DateTime Edtm { get; set; }
    /// <summary>
    /// Empl and Note travel as BSTR strings in both directions, unlike the int and DateTime fields
    /// around them.
    /// </summary>
    string Empl { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
    string Note { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
    /// <summary>
    /// Sgrp is an int with a SgrpFlag partner, the same pairing _SgrpDsc uses.
    /// </summary>
    int Sgrp { get; set; }
    SQLFlagConstants SgrpFlag { get; set; }
    int Test { get; set; }
    /// <summary>
    /// Tsno has no flag property here, as in _SgrpDsc.
    /// </summary>
    int Tsno { get; set; }
  }
}
