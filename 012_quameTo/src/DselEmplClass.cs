/*
 * Wraps a COM coclass as a managed class whose methods are all extern stubs: constructing it asks
 * COM to create the object registered under the Guid, and the runtime hands every call to that
 * object. One group of calls takes a Database to add, edit, delete, find or fill a list. The rest
 * move through records or copy one instance into another. No fields exist here, so any record data
 * lives in the COM object and is shared by all calls on one instance.
 */
namespace BelviMex.Interop.quameTo {
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// The Guid is the class identifier COM uses when the class is constructed, and FCanCreate
    /// marks the coclass as creatable. With ClassInterfaceType.None no class interface is
    /// generated, so clients reach the members through _DselEmpl and DselEmpl.
    /// </summary>
    [ComImport()]
    [Guid("F7BB5B80-E589-40F2-BCD4-E28D802800D3")]
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class DselEmplClass : _DselEmpl, DselEmpl {

        /// <summary>
        /// InternalCall on an extern method means the runtime supplies the call and forwards it to
        /// the COM object. The DispId has to equal the identifier in the server's type library, or
        /// calls bound by identifier reach another member.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030014)]
        public virtual extern void Clear();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030015)]
        public virtual extern void InitializeFlags([System.Runtime.InteropServices.InAttribute()] SQLFlagConstants Value);

        /// <summary>
        /// DB is marshaled as a COM interface pointer, so it must be an object implementing
        /// Database. Options carries OptionalAttribute, so a C# caller may leave it out, and the
        /// default enum value, zero, is then sent. The bool comes from the server.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030016)]
        public virtual extern bool Add([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] DatabaseAddConstants Options);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030017)]
        public virtual extern bool AddBuffer([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] DatabaseAddConstants Options);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030018)]
        public virtual extern bool Edit([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030019)]
        public virtual extern bool Delete([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001A)]
        public virtual extern bool DeleteBuffer([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001B)]
        public virtual extern bool Find([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] int Options);

        /// <summary>
        /// ListToFill is marshaled as an IDispatch pointer, and the server decides what is put into
        /// it.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001C)]
        public virtual extern bool FillList([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object ListToFill);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001D)]
        public virtual extern void UpdateRec([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] DselEmpl Value);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001E)]
        public virtual extern void AddRec([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] DselEmpl Value);

        /// <summary>
        /// GotoRec and the four calls after it take no Database, so they act only on what this COM
        /// instance already holds. Each returns the server's bool unchanged.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001F)]
        public virtual extern bool GotoRec([System.Runtime.InteropServices.InAttribute()] int Index);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030020)]
        public virtual extern bool FirstRec();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030021)]
        public virtual extern bool NextRec();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030022)]
        public virtual extern bool PrevRec();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030023)]
        public virtual extern bool LastRec();
    }
}
