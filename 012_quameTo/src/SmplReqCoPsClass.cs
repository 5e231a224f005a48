/*
 * Wraps a creatable COM class so .NET code can construct it and call its methods and properties.
 * Every member is extern, so the runtime forwards each call to the COM object and nothing runs in
 * managed code. Methods taking a Database pass it as an interface pointer. The properties and the
 * Count indexer read and write values held by the COM object.
 */
namespace BelviMex.Interop.quameTo
{
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;


    /// <summary>
    /// The Guid identifies the COM class to activate; ClassInterfaceType.None leaves _SmplReqCoPs
    /// and SmplReqCoPs as the only ways in.
    /// </summary>
    [Guid("C9003AAA-E444-418B-B9C3-733949CDFACD"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate), ComImport]
    public class SmplReqCoPsClass : _SmplReqCoPs, SmplReqCoPs
    {
        /// <summary>
        /// Method ids run 0x60020018 to 0x60020027 and match SmplReqCoPrClass method for method.
        /// </summary>
        [DispId(0x60020018), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Clear();
        [DispId(0x6002001d), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Delete([MarshalAs(UnmanagedType.Interface), In] Database DB);
        /// <summary>
        /// ListToFill goes across as IDispatch.
        /// </summary>
        [DispId(0x60020020), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FillList([MarshalAs(UnmanagedType.Interface), In] Database DB, [MarshalAs(UnmanagedType.IDispatch), In] object ListToFill);
        [DispId(0x60020024), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FirstRec();
        [DispId(0x60020019), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
        [DispId(0x60020021), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void UpdateRec([MarshalAs(UnmanagedType.Interface), In] SmplReqCoPs Value);
        /// <summary>
        /// Omitting the optional Options in C# sends default(DatabaseAddConstants).
        /// </summary>
        [DispId(0x6002001a), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Add([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional, In] DatabaseAddConstants Options);
        [DispId(0x6002001b), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool AddBuffer([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional, In] DatabaseAddConstants Options);
        [DispId(0x60020027), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool LastRec();
        [DispId(0x60020022), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AddRec([MarshalAs(UnmanagedType.Interface), In] SmplReqCoPs Value);
        [DispId(0x6002001c), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Edit([MarshalAs(UnmanagedType.Interface), In] Database DB);
        [DispId(0x60020023), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool GotoRec([In] int Index);
        /// <summary>
        /// Options is an int here and becomes 0 if left out.
        /// </summary>
        [DispId(0x6002001f), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Find([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional, In] int Options);
        [DispId(0x60020026), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool PrevRec();
        [DispId(0x6002001e), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool DeleteBuffer([MarshalAs(UnmanagedType.Interface), In] Database DB);
        [DispId(0x60020025), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool NextRec();

        // The members of the implemented interfaces that this class did not declare.
        public virtual extern int Buffer { get; set; }
        /// <summary>
        /// Each property has both accessors, so reads and writes go to the COM object.
        /// </summary>
        public virtual extern int Cmp { get; set; }
        public virtual extern int Coac { get; set; }
        /// <summary>
        /// Uses the same SQLFlagConstants type that InitializeFlags takes.
        /// </summary>
        public virtual extern SQLFlagConstants CoacFlag { get; set; }
        public virtual extern int Ndx { get; set; }
        public virtual extern int State { get; set; }
        /// <summary>
        /// IndexerName makes this read-only indexer appear as a property named Count to other
        /// languages and to reflection, while C# still writes obj[db]. The getter's VARIANT result
        /// arrives as a boxed object for the caller to cast.
        /// </summary>
        [System.Runtime.InteropServices.DispId(1745027073), System.Runtime.CompilerServices.IndexerName("Count")]
        public virtual extern object this[[System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB] { [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] get; }
    }
}
