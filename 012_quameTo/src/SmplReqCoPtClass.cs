/*
 * Gives .NET code a creatable wrapper over a COM class: new activates it by its Guid. Every extern
 * method, property and indexer is forwarded by the runtime to the COM object, leaving no managed
 * state or logic. A Database is passed as an interface pointer to the methods that use one.
 * UpdateRec and AddRec take any SmplReqCoPt, including another instance of this class.
 */
namespace BelviMex.Interop.quameTo
{
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;


    /// <summary>
    /// ClassInterfaceType.None means no generated class interface, so members are reached through
    /// _SmplReqCoPt and SmplReqCoPt.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("7655FB69-6DFB-48C8-B183-500508765AC2"), ComImport]
    public class SmplReqCoPtClass : _SmplReqCoPt, SmplReqCoPt
    {
        /// <summary>
        /// Ids 0x60020018 to 0x60020027 cover the sixteen methods, in the same layout as
        /// SmplReqCoPsClass.
        /// </summary>
        [DispId(0x60020018), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Clear();
        [DispId(0x6002001d), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Delete([MarshalAs(UnmanagedType.Interface), In] Database DB);
        /// <summary>
        /// ListToFill must be passable as an IDispatch pointer.
        /// </summary>
        [DispId(0x60020020), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FillList([MarshalAs(UnmanagedType.Interface), In] Database DB, [MarshalAs(UnmanagedType.IDispatch), In] object ListToFill);
        [DispId(0x60020024), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FirstRec();
        [DispId(0x60020019), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
        [DispId(0x60020021), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void UpdateRec([MarshalAs(UnmanagedType.Interface), In] SmplReqCoPt Value);
        /// <summary>
        /// Options may be omitted in C#, which then sends default(DatabaseAddConstants); AddBuffer
        /// does likewise.
        /// </summary>
        [DispId(0x6002001a), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Add([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional, In] DatabaseAddConstants Options);
        [DispId(0x6002001b), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool AddBuffer([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional, In] DatabaseAddConstants Options);
        [DispId(0x60020027), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool LastRec();
        [DispId(0x60020022), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AddRec([MarshalAs(UnmanagedType.Interface), In] SmplReqCoPt Value);
        [DispId(0x6002001c), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Edit([MarshalAs(UnmanagedType.Interface), In] Database DB);
        [DispId(0x60020023), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool GotoRec([In] int Index);
        /// <summary>
        /// Options is an int, not DatabaseAddConstants.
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
        /// Properties have get and set, each round-tripping to the COM object; Part takes the place
        /// State has in SmplReqCoPsClass.
        /// </summary>
        public virtual extern int Cmp { get; set; }
        public virtual extern int Coac { get; set; }
        /// <summary>
        /// Typed as SQLFlagConstants, the enum InitializeFlags also takes.
        /// </summary>
        public virtual extern SQLFlagConstants CoacFlag { get; set; }
        public virtual extern int Ndx { get; set; }
        public virtual extern int Part { get; set; }
        /// <summary>
        /// Through IndexerName the indexer is a property called Count outside C#. It is get-only,
        /// keyed by a Database, and returns a VARIANT surfaced as object, with the same id
        /// 1745027073 as in SmplReqCoPsClass.
        /// </summary>
        [System.Runtime.InteropServices.DispId(1745027073), System.Runtime.CompilerServices.IndexerName("Count")]
        public virtual extern object this[[System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB] { [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] get; }
    }
}
