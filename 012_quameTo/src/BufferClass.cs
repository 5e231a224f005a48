/*
 * Wraps a COM class whose members work with string names, int ids and optional ExtID values.
 * Constructing BufferClass creates the COM object registered under the Guid, and the runtime
 * forwards each extern member to it. Strings cross as BSTRs in both directions.
 */
namespace quameTo
{
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    /// <summary>
    /// 1|2|8 combines the TypeLibTypeFlags FAppObject, FCanCreate and FPreDeclId, whereas the other
    /// wrappers here set only FCanCreate.
    /// </summary>
    [global::System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(1 | 2 | 8)))]
    [global::System.Runtime.InteropServices.ClassInterfaceAttribute(global::System.Runtime.InteropServices.ClassInterfaceType.None)]
    [global::System.Runtime.InteropServices.GuidAttribute("53408185-44B8-4C11-A3B7-E527771AD0B9")]
    [ComImport()]
    public class BufferClass :
        _Buffer,
        Buffer
    {
    
        [DispId(1610809346)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void Clear();
        
        [DispId(1610809347)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string Name([In()] int Id);
        
        [DispId(1610809348)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern int ExtID([In()] int Id);
        
        [DispId(1610809349)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern int Id([In()] [MarshalAs(UnmanagedType.BStr)] string Name, [In()] [Optional()] int ExtID);
        
        /// <summary>
        /// Id is in-out by reference: its current value is sent, and whatever the COM object writes
        /// back replaces it alongside the bool result. ExtID and Id both carry OptionalAttribute.
        /// </summary>
        [DispId(1610809350)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool IDExists([In()] [MarshalAs(UnmanagedType.BStr)] string Name, [In()] [Optional()] int ExtID, [In()] [Out()] [Optional()] ref int Id);
        
        /// <summary>
        /// Here the caller supplies Id instead of receiving one.
        /// </summary>
        [DispId(1610809351)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void AddItem([In()] [MarshalAs(UnmanagedType.BStr)] string Name, [In()] int Id, [In()] [Optional()] int ExtID);
    }
}
