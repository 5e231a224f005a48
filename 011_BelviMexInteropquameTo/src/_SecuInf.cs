/*
 * Declares a COM interface through which .NET code drives an external record object. Its methods
 * take a Database to add, edit, delete, find or list rows, step a record cursor, and copy values
 * to or from another record object. The trailing properties expose the current record's fields.
 * The runtime supplies every body, so each call goes straight to the COM object through the
 * interface pointer. Each field property sits beside a SQLFlagConstants property, and
 * InitializeFlags takes one value of that same type.
 */
namespace BelviMex.Interop.quameTo {
  using System;
  using System.Runtime.CompilerServices;
  using System.Runtime.InteropServices;
  
  
  /// <summary>
  /// The Guid must equal this interface's IID in the COM type library, or casting the COM object to
  /// this interface fails at run time.
  /// </summary>
  [ComImport()]
  [Guid("634255EB-B338-48D9-A31B-89026D9A5C9A")]
  [TypeLibType(4304)]
  public interface _SecuInf {
    /// <summary>
    /// In a ComImport interface, declaration order fixes each member's vtable slot, so members must
    /// not be reordered or inserted. The DispIds rise by one per method, from 0x6003001E for Clear
    /// to 0x6003002D for LastRec, across all sixteen methods.
    /// </summary>
    [DispId(0x6003001E)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    void Clear();
    
    [DispId(0x6003001F)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    void InitializeFlags([In()] SQLFlagConstants Value);
    
    /// <summary>
    /// Options carries [Optional] with no default, so C# callers may omit it and zero is passed.
    /// The bool result comes back from COM as a VARIANT_BOOL.
    /// </summary>
    [DispId(0x60030020)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool Add([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
    
    [DispId(0x60030021)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool AddBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
    
    [DispId(0x60030022)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
    
    [DispId(0x60030023)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
    
    [DispId(0x60030024)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
    
    [DispId(0x60030025)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool Find([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] int Options);
    
    /// <summary>
    /// ListToFill is marshaled as IDispatch, so any automation object can be passed, and the call
    /// on it is bound late.
    /// </summary>
    [DispId(0x60030026)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool FillList([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
    
    /// <summary>
    /// Unlike Add, the AddRec and UpdateRec methods take no Database and return nothing; they
    /// exchange values with another SecuInf passed as an interface pointer.
    /// </summary>
    [DispId(0x60030027)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] SecuInf Value);
    
    [DispId(0x60030028)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] SecuInf Value);
    
    [DispId(0x60030029)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool GotoRec([In()] int Index);
    
    [DispId(0x6003002A)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool FirstRec();
    
    [DispId(0x6003002B)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool NextRec();
    
    [DispId(0x6003002C)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool PrevRec();
    
    [DispId(0x6003002D)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    bool LastRec();

    // Record fields with their SQL flags, and the other members the VB callers use;
    // DispIds where the VB copies give them.
    [DispId(1745027072)]
    object CountRec { [return: MarshalAs(UnmanagedType.Struct)] get; }
    /// <summary>
    /// Name crosses the boundary as a BSTR for both get and set. Because it is declared after the
    /// methods, its slots follow LastRec's in the vtable.
    /// </summary>
    string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
    /// <summary>
    /// NameFlag and SecuFlag pair each field with a SQLFlagConstants value, the same type
    /// InitializeFlags accepts.
    /// </summary>
    SQLFlagConstants NameFlag { get; set; }
    /// <summary>
    /// Secu is a plain int, a 32-bit integer on the COM side.
    /// </summary>
    int Secu { get; set; }
    SQLFlagConstants SecuFlag { get; set; }
  }
}
